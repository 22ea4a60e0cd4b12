' [build] The start, the pages of Form_Main and its closing.
Public Class BuildTests

    <Fact>
    Public Sub Start_shows_the_main_window_with_the_Monitor_page()
        Ui.Run(Sub()
                   Using d As New Dialogs()
                       Dim main = Ui.Start_Main()
                       Dim forms = SplicerDataExplorer.My.MyProject.Forms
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
End Class
