#!/usr/bin/env bash
# Starts Dovecot (Debian's dovecot-pop3d) as a POP3 server on localhost port 110, from a config
# in a folder of its own, with one user. Messages put into DIR/mail/USER/new are in the mailbox.
#   bash scripts/pop3-server.sh [DIR]      start (again); DIR defaults to /tmp/sitei-pop3
#   bash scripts/pop3-server.sh stop       stop it
# User and password: POP3_USER (default test) and POP3_PASS (default secret).
set -eu
up() { (exec 3<>/dev/tcp/127.0.0.1/110) 2>/dev/null; }
pkill -f sitei-dovecot.conf 2>/dev/null || true
for i in $(seq 50); do up || break; sleep 0.2; done
[ "${1:-}" = stop ] && exit 0
DIR=$(mkdir -p "${1:-/tmp/sitei-pop3}" && cd "${1:-/tmp/sitei-pop3}" && pwd)
USER_NAME=${POP3_USER:-test}
mkdir -p "$DIR/run" "$DIR/mail/$USER_NAME"/{new,cur,tmp}
chmod -R a+rwX "$DIR/mail"
echo "$USER_NAME:{PLAIN}${POP3_PASS:-secret}" > "$DIR/users"
cat > "$DIR/sitei-dovecot.conf" <<CONF
base_dir = $DIR/run
state_dir = $DIR/run
log_path = $DIR/dovecot.log
protocols = pop3
listen = 127.0.0.1
ssl = no
disable_plaintext_auth = no
passdb {
  driver = passwd-file
  args = $DIR/users
}
userdb {
  driver = static
  args = uid=nobody gid=nogroup home=$DIR/mail/%u
}
mail_location = maildir:$DIR/mail/%u
CONF
dovecot -c "$DIR/sitei-dovecot.conf" </dev/null >/dev/null 2>&1
for i in $(seq 50); do
  up && { echo "$DIR/mail/$USER_NAME/new"; exit 0; }
  sleep 0.2
done
echo "Dovecot did not start; see $DIR/dovecot.log" >&2
exit 1
