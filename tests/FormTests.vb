' Each test starts FWU through its own Sub Main on a thread of its own, as the program starts,
' and answers its window, file dialog and message boxes as a user would.
Public Class FormTests
    Implements IDisposable

    Private ReadOnly texts As New Resources.ResourceManager("FWU.Resource", GetType(FWU.f_main).Assembly)
    Private ReadOnly program As New Threading.Thread(Sub() GetType(FWU.f_main).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}))
    Private ReadOnly window As Form
    Private ReadOnly shown As New List(Of Form)
    Private ReadOnly folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName

    Public Sub New()
        program.SetApartmentState(Threading.ApartmentState.STA)
        program.IsBackground = True
        program.Start()
        window = WaitFor(Function() Application.OpenForms.OfType(Of FWU.f_main).FirstOrDefault())
    End Sub

    ' Closes the program, and first the dialog or message box that a failed test left open.
    Public Sub Dispose() Implements IDisposable.Dispose
        For attempt As Integer = 1 To 10
            If program.Join(0) Then Exit For
            Dim top As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault()
            If top IsNot Nothing Then top.BeginInvoke(Sub() top.Close())
            program.Join(1000)
        Next
        IO.Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub StartShowsTextsPortsAndCommandLine()
        Dim placeholder As String = texts.GetString("comNon")
        window.Invoke(
            Sub()
                Assert.Equal(texts.GetString("gb_title"), Find("GroupBox1").Text)
                Assert.Equal(texts.GetString("l_1"), Find("L_1").Text)
                Assert.Equal(texts.GetString("l_2"), Find("L_2").Text)
                Assert.Equal(texts.GetString("btn_open"), Find("btn_selFile").Text)
                Assert.Equal(texts.GetString("btn_write"), Find("btn_write").Text)
                Dim ports As ComboBox = Find("cb_com")
                Assert.Equal({placeholder}.Concat(IO.Ports.SerialPort.GetPortNames()), ports.Items.Cast(Of String)())
                Assert.Equal(0, ports.SelectedIndex)
                Assert.Equal("-c arduino -p m328p -P " & placeholder & " -b 57600 -U flash:w:"""":a", Find("tb_cmd").Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenChoosesTheHexFileAndCancelChangesNothing()
        Dim file As String = IO.Path.Combine(folder, "blink.hex")
        IO.File.WriteAllText(file, ":00000001FF" & vbLf)
        window.Invoke(Sub() Find("cb_com").Text = "/dev/ttyACM0")

        Dim dialog As Form = Click("btn_selFile")
        Assert.Contains(dialog.Controls.Cast(Of Control)(), Function(c) c.Text = IO.Path.GetFileName(Application.StartupPath))
        Answer(dialog, "Cancel")

        ' The dialog opens again only once the click before has ended.
        dialog = Click("btn_selFile")
        window.Invoke(
            Sub()
                Assert.Equal("", Find("tb_path").Text)
                Assert.DoesNotContain("/dev/ttyACM0", Find("tb_cmd").Text)
            End Sub)
        dialog.Invoke(Sub() dialog.ActiveControl.Text = file)
        Answer(dialog, "Open")
        WaitFor(Function() If(window.Invoke(Function() Find("tb_cmd").Text.Contains(file)), window, Nothing))
        window.Invoke(
            Sub()
                Assert.Equal(file, Find("tb_path").Text)
                Assert.Equal("-c arduino -p m328p -P /dev/ttyACM0 -b 57600 -U flash:w:""" & file & """:a", Find("tb_cmd").Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub WriteProgramsAndVerifiesTheBoard()
        Dim board As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "board.exe")
        Dim port As String = IO.Path.Combine(folder, "board")
        Dim socat As Process = Process.Start("socat", "pty,link=" & port & ",raw,echo=0 EXEC:""mono " & board & """")
        Try
            WaitFor(Function() If(IO.File.Exists(port), port, Nothing))
            ' Write is clicked again when the log shows the first line of the write; that click
            ' starts no second write, so no log text comes while it runs.
            Dim again As Boolean = True, clicking As Boolean = False, secondWrite As Boolean = False
            window.Invoke(Sub() AddHandler Find("tb_console").TextChanged,
                              Sub()
                                  secondWrite = secondWrite OrElse clicking
                                  If Not again Then Return
                                  again = False
                                  clicking = True
                                  CType(Find("btn_write"), Button).PerformClick()
                                  clicking = False
                              End Sub)
            Dim result As Form = Write(port, HexFile())
            Assert.Equal(texts.GetString("res_OK"), Message(result))
            Assert.False(secondWrite)
            window.Invoke(Sub() Assert.Contains("bytes of flash verified", Find("tb_console").Text))
        Finally
            socat.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub WriteRefusesBadInputAndReportsAFailedWrite()
        Dim file As String = HexFile()
        For Each bad In {({texts.GetString("comNon"), file, "nonSelCom"}),
                         ({"/dev/ttyACM0", "", "nonSelHex"}),
                         ({"/dev/tty ACM0", file, "nonSelCom"})}
            Dim box As Form = Write(bad(0), bad(1))
            Assert.Equal("error", box.Text)
            Assert.Equal(texts.GetString(bad(2)), Message(box))
            window.Invoke(Sub() Assert.Equal("", Find("tb_console").Text))
        Next

        Assert.Equal(texts.GetString("res_NG"), Message(Write(IO.Path.Combine(folder, "none"), file)))
        window.Invoke(Sub() Assert.Contains("avrdude", Find("tb_console").Text))
    End Sub

    ' Two data records and the end record.
    Private Function HexFile() As String
        Dim file As String = IO.Path.Combine(folder, "firmware.hex")
        IO.File.WriteAllLines(file, {":10000000052A4F7499BEE3082D52779CC1E60B3048",
                                     ":10001000153A5F84A9CEF3183D6287ACD1F61B4038",
                                     ":00000001FF"})
        Return file
    End Function

    ' Types the port and the path, clicks Write and returns the message box that it shows.
    Private Function Write(port As String, file As String) As Form
        window.Invoke(
            Sub()
                Find("cb_com").Text = port
                Find("tb_path").Text = file
            End Sub)
        Return Click("btn_write")
    End Function

    ' Reads a message box's text, then closes it with OK.
    Private Function Message(box As Form) As String
        Dim text As Object = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
        Answer(box, "OK")
        Return text
    End Function

    Private Function Find(name As String) As Control
        Return window.Controls.Find(name, True).Single()
    End Function

    ' Clicks a button of the window, once a modal form before has let go of it, and returns the
    ' modal form that the click opens. The file dialog is one form shown again, and Mono at times
    ' drops it from Application.OpenForms when its earlier window is destroyed, so the forms
    ' shown before are looked at too.
    Private Function Click(button As String) As Form
        WaitFor(Function() If(window.Invoke(Function() Find(button).CanSelect), window, Nothing))
        window.BeginInvoke(Sub() CType(Find(button), Button).PerformClick())
        Dim modal As Form = WaitFor(Function() Application.OpenForms.Cast(Of Form)().Concat(shown).FirstOrDefault(Function(f) f IsNot window AndAlso f.Visible AndAlso f.IsHandleCreated))
        shown.Add(modal)
        Return modal
    End Function

    ' Clicks a button of a modal form and waits until ShowDialog has ended and destroyed the form's
    ' window: Mono hides the form while its modal loop still runs, and a window closed then
    ' leaves the program running.
    Private Sub Answer(modal As Form, button As String)
        modal.Invoke(Sub() modal.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick())
        WaitFor(Function() If(modal.IsHandleCreated, Nothing, modal))
    End Sub

    Private Shared Function WaitFor(Of T As Class)(find As Func(Of T)) As T
        For attempt As Integer = 1 To 600
            Try
                Dim found As T = find()
                If found IsNot Nothing Then Return found
            Catch ex As InvalidOperationException
                ' The open forms changed while they were read; read them again.
            End Try
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException()
    End Function
End Class
