' [build] The start, the pages of Form_Main and its closing.
Public Class BuildTests

    <Fact>
    Public Sub Start_shows_the_main_window_with_the_Monitor_page()
        Ui.Run(Sub()
                   Using d As New Dialogs()
                       Dim main = Ui.Start_Main()
                       Assert.True(main.Visible)
                       Assert.True(forms.Form_Monitor.Visible)
                       Assert.Same(main.Panel_Page, forms.Form_Monitor.Parent)
                       Assert.False(forms.Form_Install.Visible)
                       ' No splicer: the Monitor says so.
                       Assert.True(Ui.WaitFor(Function() d.Saw("could not connect")))
                       main.Close()
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub A_busy_Install_keeps_the_page()
        Ui.Run(Sub()
                   Using d As New Dialogs()
                       Dim main = Ui.Start_Main()
                       main.ToolButton_Install.PerformClick()
                       Ui.Forms.Form_Install.Cursor = Cursors.WaitCursor
                       main.ToolButton_Monitor.PerformClick()
                       Assert.True(Ui.Forms.Form_Install.Visible)
                       Assert.False(Ui.Forms.Form_Monitor.Visible)

                       Ui.Forms.Form_Install.Cursor = Cursors.Default
                       main.ToolButton_Monitor.PerformClick()
                       Assert.True(Ui.Forms.Form_Monitor.Visible)
                       main.Close()
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Closing_the_main_window_runs_the_Monitor_closing()
        Device.Clear()
        Ui.Run(Sub()
                   Using d As New Dialogs()
                       Dim main = Ui.Start_Main()
                       Assert.Equal("", Device.Read("keys"))
                       main.Close()
                       ' Form_Monitor_FormClosing sends key 34.
                       Assert.Equal("34" & vbLf, Device.Read("keys"))
                   End Using
               End Sub)
    End Sub
End Class
