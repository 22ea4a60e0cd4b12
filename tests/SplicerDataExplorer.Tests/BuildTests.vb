' [build] The start, the pages of Form_Main and its closing.
Public Class BuildTests

    <Fact>
    Public Sub Start_shows_the_main_window_with_the_Monitor_page()
        ' Ui.With_Main shows Form_Main as the program starts it and passes d, which records the
        ' text of every modal form. It also closes every Form_Main afterwards, so each test starts
        ' from a fresh window.
        Ui.With_Main(Sub(main, d)
                         Assert.True(main.Visible)
                         Assert.True(Ui.Forms.Form_Monitor.Visible)
                         ' The pages are placed inside Panel_Page rather than shown as separate
                         ' windows; Same checks that it is the very instance.
                         Assert.Same(main.Panel_Page, Ui.Forms.Form_Monitor.Parent)
                         Assert.False(Ui.Forms.Form_Install.Visible)
                         ' No splicer: the Monitor says so.
                         Assert.True(Ui.WaitFor(Function() d.Saw("could not connect")))
                     End Sub)
    End Sub

    <Fact>
    Public Sub A_busy_Install_keeps_the_page()
        Ui.With_Main(Sub(main, d)
                         main.ToolButton_Install.PerformClick()
                         Ui.Forms.Form_Install.Cursor = Cursors.WaitCursor
                         ' The mouse leaves the page: Mono's window manager calls ResetCursor.
                         Ui.Forms.Form_Install.ResetCursor()
                         ' The switch is refused even though ResetCursor has put the form's cursor
                         ' back, so the busy state must survive the window manager resetting the
                         ' cursor.
                         main.ToolButton_Monitor.PerformClick()
                         Assert.True(Ui.Forms.Form_Install.Visible)
                         Assert.False(Ui.Forms.Form_Monitor.Visible)

                         ' A Default cursor ends the busy state, and the same click now switches
                         ' pages.
                         Ui.Forms.Form_Install.Cursor = Cursors.Default
                         main.ToolButton_Monitor.PerformClick()
                         Assert.True(Ui.Forms.Form_Monitor.Visible)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Closing_the_main_window_runs_the_Monitor_closing()
        ' Clear empties FSILIB_DIR, so keys starts absent and Read gives "" until something is
        ' sent.
        Device.Clear()
        ' Nothing has been sent while the window is open. The read after With_Main sees what
        ' closing wrote, because With_Main closes the window in its Finally.
        Ui.With_Main(Sub(main, d) Assert.Equal("", Device.Read("keys")))
        ' Form_Monitor_FormClosing sends key 34.
        Assert.Equal("34" & vbLf, Device.Read("keys"))
    End Sub

    <Fact>
    Public Sub Install_takes_the_Monitor_port_and_gives_it_back()
        Using s As New Splicer()
            Ui.With_Main(Sub(main, d)
                             Dim mon = Ui.Forms.Form_Monitor
                             Assert.Equal(Splicer.Port, mon.Com_PCheck_Get())
                             main.ToolButton_Install.PerformClick()
                             ' The Monitor's check pauses, and Install connects on the port it was given.
                             Assert.Equal("-1", mon.Com_PCheck_Get())
                             ' -1 is the value this test expects from com_Port_Init once Install
                             ' has taken the port.
                             Assert.Equal(-1, Ui.Forms.Form_Install.com_Port_Init())
                             Assert.Equal(Splicer.Port, Ui.Forms.Form_Install.SerialPort1.PortName)
                             main.ToolButton_Monitor.PerformClick()
                             ' Returning to the Monitor hands the port back, and its check resumes
                             ' on it.
                             Assert.Equal(Splicer.Port, mon.Com_PCheck_Get())
                         End Sub)
        End Using
    End Sub
End Class
