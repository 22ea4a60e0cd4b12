' [serial] Jobs that talk to the splicer over its serial port (the stand-in on a pseudo-terminal).
Imports System.Reflection

''' <summary>
''' With_Main rewrites Bin on every call. Each Splicer a test starts is disposed before the test
''' ends, so the next test finds the pseudo-terminal free.
''' </summary>
Public Class SerialTests

    Private Shared ReadOnly Bin As String = Path.Combine(Path.GetTempPath(), "serial-test.bin")
    ' Eight blocks, the last one partly filled.
    Private Shared ReadOnly Firmware As Byte() = Enumerable.Range(0, 1000).Select(Function(i) CByte((i * 7) Mod 256)).ToArray()

    ' Runs body with the main window, which it closes afterwards; the password dialog gets password(),
    ' a file dialog Bin, every other modal form OK.
    Private Shared Sub With_Main(ByVal password As Func(Of String), ByVal body As Action(Of SplicerDataExplorer.Form_Main, Dialogs))
        ' Rewritten on each call, because a test may delete it.
        File.WriteAllBytes(Bin, Firmware)
        Ui.With_Main(body, Function(f, s)
                               If TypeOf f Is SplicerDataExplorer.Dialog_Password Then
                                   ' The typed text is then confirmed by the OK returned at the
                                   ' end.
                                   CType(f, SplicerDataExplorer.Dialog_Password).TextBox1.Text = password()
                               ElseIf Ui.Find(Of ComboBox)(f) IsNot Nothing Then
                                   ' Dialogs.File returns None: the button it presses closes the
                                   ' dialog, and Dialogs leaves that form alone.
                                   Return Dialogs.File(f, Bin)
                               End If
                               Return DialogResult.OK
                           End Function)
    End Sub

    Private Shared Function Count(ByVal d As Dialogs, ByVal part As String) As Integer
        ' Counts repeats too, unlike Saw, which only tells whether any text matched.
        Return d.Seen.Where(Function(s) s IsNot Nothing AndAlso s.Contains(part)).Count()
    End Function

    <Fact>
    Public Sub Monitor_Start_finds_a_splicer_connected_later()
        ' The splicer's video filter is installed (its camera picture).
        Device.Clear()
        Device.Put("camera.png", Device.Png(Color.Red))
        ' No password function is passed, so this test relies on no password dialog appearing.
        With_Main(Nothing, Sub(main, d)
                               Dim mon = Ui.Forms.Form_Monitor
                               mon.Button_G1.PerformClick()
                               ' Two messages: one from the Monitor at start-up and one from this
                               ' click, made while no splicer was listening.
                               Assert.Equal(2, Count(d, "could not connect"))
                               Assert.Equal("Start", mon.Button_G1.Text)
                               Using s As New Splicer()
                                   ' The splicer now listens, so the same button finds it and the
                                   ' Monitor switches to Stop.
                                   mon.Button_G1.PerformClick()
                                   Assert.Equal(Splicer.Port, mon.Com_PCheck_Get())
                                   Assert.Equal("Stop", mon.Button_G1.Text)
                               End Using
                           End Sub)
        ' Clears camera.png so that later tests do not see an installed video filter.
        Device.Clear()
    End Sub

    <Fact>
    Public Sub Monitor_checks_the_port_each_second_while_it_is_listed()
        ' The field is private, so it is read through reflection.
        Dim portLive = GetType(SplicerDataExplorer.Form_Monitor).GetField("Port_Live_Sec", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim s As New Splicer()
        Try
            With_Main(Nothing, Sub(main, d)
                                   Dim n = Function() CInt(portLive.GetValue(Ui.Forms.Form_Monitor))
                                   ' Each check that reaches the port (CHVUC) sets Port_Live_Sec to 3; a pass without it lowers it by one.
                                   Assert.True(Ui.WaitFor(Function() n() = 3, 3))
                                   ' For 4 seconds the count never drops below 3, so every pass
                                   ' within that time reached the port.
                                   Assert.False(Ui.WaitFor(Function() n() < 3, 4))
                                   s.Dispose()
                                   s = Nothing
                                   Dim t = Stopwatch.StartNew()
                                   Assert.True(Ui.WaitFor(Function() n() = 0, 6))
                                   ' Going from 3 down to 0 takes three failed passes, about 3
                                   ' seconds at one a second. The bounds leave slack for timing.
                                   Assert.InRange(t.Elapsed.TotalSeconds, 1.5, 6)
                               End Sub)
        Finally
            If s IsNot Nothing Then s.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Update_asks_for_the_password_with_the_program_number()
        Dim pw = "1234"
        Using s As New Splicer("-model", "Z999", "-version", "2.00B05", "-prog", "12345")
            ' The lambda reads pw each time, so changing pw changes what the next password dialog
            ' gets.
            With_Main(Function() pw, Sub(main, d)
                                         main.ToolButton_Install.PerformClick()
                                         Dim ins = Ui.Forms.Form_Install
                                         ins.Button2.PerformClick()
                                         ' TextBox3 shows the version read from the splicer, even
                                         ' though the password then fails.
                                         Assert.Equal("2.00B05", ins.TextBox3.Text)
                                         Assert.True(d.Saw("Password verification failed."))
                                         Assert.False(d.Saw("Caution!!!"))

                                         ' x12345 is accepted where 1234 was not. Z999 then yields
                                         ' "unsupported machine type" after the Caution message.
                                         pw = "x12345"
                                         ' Clearing Seen makes the next Saw checks see only the
                                         ' messages that follow.
                                         d.Seen.Clear()
                                         ins.Button2.PerformClick()
                                         Assert.True(d.Saw("Caution!!!"))
                                         Assert.True(d.Saw("unsupported machine type"))
                                         Assert.False(d.Saw("Password verification failed."))

                                         ' Update from File asks too.
                                         pw = "1234"
                                         d.Seen.Clear()
                                         ins.Button4.PerformClick()
                                         Assert.Equal("2.00B05", ins.TextBox3.Text)
                                         Assert.True(d.Saw("Password verification failed."))
                                         ' With a failed password, the file is not taken and
                                         ' TextBox2 stays empty.
                                         Assert.Equal("", ins.TextBox2.Text)
                                     End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Start_sends_the_file_and_reports_a_splicer_that_never_asks()
        With_Main(Function() "00001", Sub(main, d)
                                          main.ToolButton_Install.PerformClick()
                                          Dim ins = Ui.Forms.Form_Install
                                          Using s As New Splicer()
                                              ins.Button4.PerformClick()
                                              Assert.Equal(Bin, ins.TextBox2.Text)
                                              ins.Button1.PerformClick()
                                              Assert.True(d.Saw("Update is completed."))
                                              Assert.Equal(ins.ProgressBar.Maximum, ins.ProgressBar.Value)
                                              ' The file, its last block filled up with 0x1A.
                                              Assert.Equal(Firmware.Concat(Enumerable.Repeat(CByte(&H1A), 24)).ToArray(), File.ReadAllBytes(s.Image))

                                              ' Start again: the port, closed after the first, is opened again.
                                              d.Seen.Clear()
                                              ins.Button1.PerformClick()
                                              Assert.True(d.Saw("Update is completed."))

                                              ' The file gone since it was chosen: the page is not left busy.
                                              File.Delete(Bin)
                                              ' PerformClick runs on this thread, so the
                                              ' FileNotFoundException reaches Assert.Throws
                                              ' directly.
                                              Assert.Throws(Of FileNotFoundException)(Sub() ins.Button1.PerformClick())
                                              ' Check_MousePointer False means the page is not
                                              ' busy, so switching pages is not blocked.
                                              Assert.False(ins.Check_MousePointer())
                                              ' Restored for the dialog that Button4 opens in the
                                              ' -crc part below.
                                              File.WriteAllBytes(Bin, Firmware)
                                          End Using

                                          ' No NAK: the error, no image.
                                          d.Seen.Clear()
                                          Using s As New Splicer("-crc")
                                              ins.Button4.PerformClick()
                                              ins.Button1.PerformClick()
                                              Assert.True(d.Saw("The error occurred while Installing."))
                                              Assert.False(d.Saw("Update is completed."))
                                              ' The Splicer constructor deletes Image, so a
                                              ' missing file shows that nothing was written.
                                              Assert.False(File.Exists(s.Image))
                                          End Using
                                      End Sub)
    End Sub

    <Fact>
    Public Sub Boot_mode_installs_without_version_and_password()
        Using s As New Splicer("-boot")
            With_Main(Function() "00001", Sub(main, d)
                                              main.ToolButton_Install.PerformClick()
                                              Dim ins = Ui.Forms.Form_Install
                                              ' No model to choose a server folder by.
                                              ins.Button2.PerformClick()
                                              Assert.True(d.Saw("unsupported machine type"))
                                              ins.Button4.PerformClick()
                                              Assert.Equal(Bin, ins.TextBox2.Text)
                                              Assert.Equal("", ins.TextBox3.Text)
                                              ' No seen text contains "Password", so no password
                                              ' dialog was shown.
                                              Assert.False(d.Saw("Password"))
                                              ' The end waits for BOOT>>.
                                              ins.Button1.PerformClick()
                                              Assert.True(d.Saw("Update is completed."))
                                          End Sub)
        End Using
    End Sub
End Class
