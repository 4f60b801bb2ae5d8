<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f_main
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f_main))
        Me.L_1 = New System.Windows.Forms.Label()
        Me.cb_com = New System.Windows.Forms.ComboBox()
        Me.L_2 = New System.Windows.Forms.Label()
        Me.tb_path = New System.Windows.Forms.TextBox()
        Me.btn_selFile = New System.Windows.Forms.Button()
        Me.btn_write = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.COM = New System.IO.Ports.SerialPort(Me.components)
        Me.tb_cmd = New System.Windows.Forms.TextBox()
        Me.ofd_hex = New System.Windows.Forms.OpenFileDialog()
        Me.tb_console = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'L_1
        '
        resources.ApplyResources(Me.L_1, "L_1")
        Me.L_1.Name = "L_1"
        '
        'cb_com
        '
        resources.ApplyResources(Me.cb_com, "cb_com")
        Me.cb_com.FormattingEnabled = True
        Me.cb_com.Name = "cb_com"
        '
        'L_2
        '
        resources.ApplyResources(Me.L_2, "L_2")
        Me.L_2.Name = "L_2"
        '
        'tb_path
        '
        resources.ApplyResources(Me.tb_path, "tb_path")
        Me.tb_path.Name = "tb_path"
        '
        'btn_selFile
        '
        resources.ApplyResources(Me.btn_selFile, "btn_selFile")
        Me.btn_selFile.Name = "btn_selFile"
        Me.btn_selFile.UseVisualStyleBackColor = True
        '
        'btn_write
        '
        resources.ApplyResources(Me.btn_write, "btn_write")
        Me.btn_write.Name = "btn_write"
        Me.btn_write.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.L_1)
        Me.GroupBox1.Controls.Add(Me.L_2)
        Me.GroupBox1.Controls.Add(Me.tb_path)
        Me.GroupBox1.Controls.Add(Me.cb_com)
        Me.GroupBox1.Controls.Add(Me.btn_selFile)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'tb_cmd
        '
        resources.ApplyResources(Me.tb_cmd, "tb_cmd")
        Me.tb_cmd.Name = "tb_cmd"
        Me.tb_cmd.ReadOnly = True
        '
        'ofd_hex
        '
        resources.ApplyResources(Me.ofd_hex, "ofd_hex")
        '
        'tb_console
        '
        Me.tb_console.BackColor = System.Drawing.Color.SlateGray
        Me.tb_console.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.tb_console, "tb_console")
        Me.tb_console.Name = "tb_console"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'f_main
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tb_console)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_write)
        Me.Controls.Add(Me.tb_cmd)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "f_main"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents L_1 As System.Windows.Forms.Label
    Friend WithEvents cb_com As System.Windows.Forms.ComboBox
    Friend WithEvents L_2 As System.Windows.Forms.Label
    Friend WithEvents tb_path As System.Windows.Forms.TextBox
    Friend WithEvents btn_selFile As System.Windows.Forms.Button
    Friend WithEvents btn_write As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents COM As System.IO.Ports.SerialPort
    Friend WithEvents tb_cmd As System.Windows.Forms.TextBox
    Friend WithEvents ofd_hex As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tb_console As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
