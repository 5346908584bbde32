<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.新しい方からToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.古い方からToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.サンプリング読込ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.範囲を指定して読込ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.受信して保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.サーバーから削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.フィルタリングToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.アドレスをToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Button3 = New System.Windows.Forms.Button
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListView1.Location = New System.Drawing.Point(10, 10)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(570, 240)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripSeparator1, Me.受信して保存ToolStripMenuItem, Me.サーバーから削除ToolStripMenuItem, Me.ToolStripSeparator2, Me.フィルタリングToolStripMenuItem, Me.アドレスをToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(157, 148)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新しい方からToolStripMenuItem, Me.古い方からToolStripMenuItem, Me.サンプリング読込ToolStripMenuItem, Me.範囲を指定して読込ToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem1.Text = "メールリストの読込"
        '
        '新しい方からToolStripMenuItem
        '
        Me.新しい方からToolStripMenuItem.Name = "新しい方からToolStripMenuItem"
        Me.新しい方からToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.新しい方からToolStripMenuItem.Text = "新しい方から読込"
        '
        '古い方からToolStripMenuItem
        '
        Me.古い方からToolStripMenuItem.Name = "古い方からToolStripMenuItem"
        Me.古い方からToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.古い方からToolStripMenuItem.Text = "古い方から読込"
        '
        'サンプリング読込ToolStripMenuItem
        '
        Me.サンプリング読込ToolStripMenuItem.Name = "サンプリング読込ToolStripMenuItem"
        Me.サンプリング読込ToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.サンプリング読込ToolStripMenuItem.Text = "サンプリング読込"
        '
        '範囲を指定して読込ToolStripMenuItem
        '
        Me.範囲を指定して読込ToolStripMenuItem.Name = "範囲を指定して読込ToolStripMenuItem"
        Me.範囲を指定して読込ToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.範囲を指定して読込ToolStripMenuItem.Text = "範囲を指定して読込"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem2.Text = "メールの数を確認"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(153, 6)
        '
        '受信して保存ToolStripMenuItem
        '
        Me.受信して保存ToolStripMenuItem.Name = "受信して保存ToolStripMenuItem"
        Me.受信して保存ToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.受信して保存ToolStripMenuItem.Text = "受信して保存"
        '
        'サーバーから削除ToolStripMenuItem
        '
        Me.サーバーから削除ToolStripMenuItem.Name = "サーバーから削除ToolStripMenuItem"
        Me.サーバーから削除ToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.サーバーから削除ToolStripMenuItem.Text = "サーバーから削除"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(153, 6)
        '
        'フィルタリングToolStripMenuItem
        '
        Me.フィルタリングToolStripMenuItem.Name = "フィルタリングToolStripMenuItem"
        Me.フィルタリングToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.フィルタリングToolStripMenuItem.Text = "フィルタリング"
        '
        'アドレスをToolStripMenuItem
        '
        Me.アドレスをToolStripMenuItem.Name = "アドレスをToolStripMenuItem"
        Me.アドレスをToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.アドレスをToolStripMenuItem.Text = "アドレスをコピー"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(140, 300)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(170, 30)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "リストの読込"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(480, 300)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 30)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "通信設定"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 351)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(592, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(4, 17)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'Label1
        '
        Me.Label1.AllowDrop = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(96, 265)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(484, 21)
        Me.Label1.TabIndex = 4
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 269)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "保存先フォルダ："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(320, 300)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(150, 30)
        Me.Button3.TabIndex = 1
        Me.Button3.Text = "メールの保存"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 受信して保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents サーバーから削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新しい方からToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 古い方からToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents サンプリング読込ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 範囲を指定して読込ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents フィルタリングToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents アドレスをToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button

End Class
