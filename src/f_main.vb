' A Windows Forms front end that writes a hex file to a board by running avrdude.exe. On load it
' sets the captions from the string resources and fills the port list with a placeholder followed
' by the system's serial port names. Choosing a file rebuilds the previewed argument line. The
' write handler checks the port and the file, then starts avrdude with its error stream
' redirected. It echoes that output into the console box and judges success by searching the
' collected text.
Option Explicit On
Public Class f_main
    ''' <summary>
    ''' Process of the current write, replaced on each click.
    ''' </summary>
    Dim p As Process
    ''' <summary>
    ''' Collected avrdude error output of the last write, searched for the success markers.
    ''' </summary>
    Dim strOut As String = ""

    Private Sub f_main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ports() As String
        Dim i As Integer

        '言語設定
        GroupBox1.Text = My.Resources.Resource.gb_title
        L_1.Text = My.Resources.Resource.l_1
        L_2.Text = My.Resources.Resource.l_2
        btn_selFile.Text = My.Resources.Resource.btn_open
        btn_write.Text = My.Resources.Resource.btn_write

        'COM表示
        ports = IO.Ports.SerialPort.GetPortNames
        ' The placeholder goes first so that index 0 means no port, and btn_write_Click rejects it
        ' by comparing the text.
        cb_com.Items.Add(My.Resources.Resource.comNon)
        For i = 0 To ports.Length - 1
            cb_com.Items.Add(ports(i))
        Next
        cb_com.EndUpdate()
        cb_com.SelectedIndex = 0

        'コマンドライン引数
        tb_cmd.Text = "-c arduino -p m328p -P " & cb_com.Text & " -b 57600 -U flash:w:""" & tb_path.Text & """:a"
    End Sub

    Private Sub btn_selFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_selFile.Click
        ofd_hex.InitialDirectory = Application.StartupPath
        If ofd_hex.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If

        tb_path.Text = ofd_hex.FileName

        'コマンドライン引数
        tb_cmd.Text = "-c arduino -p m328p -P " & cb_com.Text & " -b 57600 -U flash:w:""" & tb_path.Text & """:a"

    End Sub

    Private Sub btn_write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_write.Click
        Dim arg As String
        Dim strLine As String
        '未選択チェック
        If cb_com.Text = My.Resources.Resource.comNon Then
            MessageBox.Show(My.Resources.Resource.nonSelCom, "error", MessageBoxButtons.OK)
            Exit Sub
        ElseIf tb_path.Text = "" Then
            MessageBox.Show(My.Resources.Resource.nonSelHex, "error", MessageBoxButtons.OK)
            Exit Sub
        End If

        'ポート名に空白や引用符を含む場合は引数にしない
        If cb_com.Text.IndexOfAny(New Char() {" "c, """"c}) <> -1 Then
            MessageBox.Show(My.Resources.Resource.nonSelCom, "error", MessageBoxButtons.OK)
            Exit Sub
        End If

        'avrdude起動
        arg = "-c arduino -p m328p -P " & cb_com.Text & " -b 57600 -U flash:w:""" & tb_path.Text & """:a"
        ' The preview is refreshed with the exact arguments used, because the port may have
        ' changed since the file was chosen. For example, COM3 and C:\a.hex give -c arduino -p
        ' m328p -P COM3 -b 57600 -U flash:w:"C:\a.hex":a.
        tb_cmd.Text = arg

        p = New Process
        p.StartInfo.FileName = "avrdude.exe"
        p.StartInfo.CreateNoWindow = True
        ' Must be False for stream redirection to work.
        p.StartInfo.UseShellExecute = False
        ' Only standard error is read. Standard output is not redirected.
        p.StartInfo.RedirectStandardError = True
        ' avrdude runs with the application folder as its current directory.
        p.StartInfo.WorkingDirectory = Application.StartupPath
        p.StartInfo.Arguments = arg

        ' Cleared so the verdict reflects this run only.
        strOut = ""
        p.Start()
        ' Off until avrdude has ended, so that DoEvents below cannot start a second write.
        btn_write.Enabled = False

        Do
            ' ReadLine blocks until a line arrives or the stream ends. Nothing means the stream
            ' has closed.
            strLine = p.StandardError.ReadLine
            If strLine Is Nothing Then
                Exit Do
            End If
            strLine = strLine & vbCrLf
            strOut = strOut & strLine & vbCrLf

            tb_console.AppendText(strLine)

            ' The search runs on the collected text, so reading stops at the first line containing
            ' Thank.
            If strOut.IndexOf("Thank") <> -1 Then
                Exit Do
            End If
            ' Lets the form repaint and show each line while avrdude is still running.
            My.Application.DoEvents()
        Loop
        ' Waits for the process to end before the button is re-enabled and the result is judged.
        p.WaitForExit()
        p.Close()
        btn_write.Enabled = True

        ' Both markers must appear somewhere in the output. Text with 100% but no verified counts
        ' as a failure.
        If strOut.IndexOf("verified") <> -1 And strOut.IndexOf("100%") <> -1 Then
            MessageBox.Show(My.Resources.Resource.res_OK, "WFU")
        Else
            MessageBox.Show(My.Resources.Resource.res_NG, "WFU")
        End If

        'キャレットを末尾に移動
        tb_console.SelectionStart = tb_console.Text.Length
        'テキストボックスにフォーカスを移す
        tb_console.Focus()
        'キャレットが見えるようにスクロール
        tb_console.ScrollToCaret()
    End Sub

End Class
