' [update-server] Install's firmware list and download, and the tool's own update, from the FTP server.
Imports System.Net.Sockets

Public Class UpdateServerTests

    ' The update server: Debian's pyftpdlib serving Root on 127.0.0.1:21, where updates.example points.
    Private Class Server
        Implements IDisposable
        Public Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "update-server")
        Private ReadOnly Proc As Process

        Public Sub New()
            If Directory.Exists(Root) Then Directory.Delete(Root, True)
            Directory.CreateDirectory(Root)
            Proc = Process.Start(New ProcessStartInfo("bash", "-c ""exec /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 21 -d " & Root & " 2>/dev/null""") With {.UseShellExecute = False})
            For i = 1 To 100
                Try
                    Using c As New TcpClient("127.0.0.1", 21)
                    End Using
                    Exit For
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
        End Sub

        Public Shared Sub Put(ByVal name As String, ByVal data As Byte())
            Dim p = Path.Combine(Root, name)
            Directory.CreateDirectory(Path.GetDirectoryName(p))
            File.WriteAllBytes(p, data)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Proc.Kill()
            Proc.WaitForExit()
        End Sub
    End Class

    Private Shared ReadOnly Firmware As Byte() = Enumerable.Range(0, 300).Select(Function(i) CByte(i Mod 251)).ToArray()

    ' Answers the password dialog with the stand-in's program number (1), and OK to the rest.
    Private Shared Function Answer(ByVal f As Form, ByVal text As String) As DialogResult
        If TypeOf f Is SplicerDataExplorer.Dialog_Password Then CType(f, SplicerDataExplorer.Dialog_Password).TextBox1.Text = "00001"
        Return DialogResult.OK
    End Function

    ' Runs body on the Install page with the splicer (model S178A: folder software/S178/) and the server.
    Private Shared Sub On_Install(ByVal body As Action(Of SplicerDataExplorer.Form_Install, Dialogs))
        Using server As New Server(), s As New Splicer()
            Ui.With_Main(Sub(main, d)
                             main.ToolButton_Install.PerformClick()
                             body(Ui.Forms.Form_Install, d)
                         End Sub, AddressOf Answer)
            If File.Exists(s.Image) Then Installed = File.ReadAllBytes(s.Image)
        End Using
    End Sub
    Private Shared Installed As Byte()

    <Fact>
    Public Sub Update_Fusion_Splicer_lists_the_bin_files_of_the_model_folder()
        On_Install(Sub(inst, d)
                       ' No folder for the model yet.
                       inst.Button2.PerformClick()
                       Assert.True(d.Saw("Failed to download."))
                       Assert.Equal(0, inst.DataGridView1.RowCount)

                       Server.Put("splicer/software/S178/B.bin", Firmware)
                       Server.Put("splicer/software/S178/A.bin", Firmware)
                       Server.Put("splicer/software/S178/readme.txt", Firmware)
                       Server.Put("splicer/software/S153/other.bin", Firmware)
                       inst.Button2.PerformClick()
                       Dim names = inst.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value))
                       Assert.Equal({"A.bin", "B.bin"}, names.OrderBy(Function(n) n))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Start_downloads_installs_and_deletes_the_chosen_file()
        Installed = Nothing
        On_Install(Sub(inst, d)
                       Server.Put("splicer/software/S178/A.bin", Firmware)
                       inst.Button2.PerformClick()
                       inst.Button1.PerformClick()
                       Assert.True(d.Saw("Update is completed."))
                       Assert.False(File.Exists(Path.Combine(Application.StartupPath, "A.bin")))
                   End Sub)
        Assert.Equal(Firmware, Installed.Take(Firmware.Length))
    End Sub

    <Fact>
    Public Sub Update_Splicer_Data_Explorer_starts_only_a_newer_version()
        Dim older = Path.Combine(Path.GetTempPath(), "SplicerDataExplorer(1.0.0).exe")
        Dim newer = Path.Combine(Path.GetTempPath(), "SplicerDataExplorer(9.0.0).exe")
        File.Delete(older)
        File.Delete(newer)
        File.Delete(newer & ".started")
        On_Install(Sub(inst, d)
                       ' The same version as the running program: nothing happens.
                       Server.Put("splicer/application/English/SplicerDataExplorer(1.0.0).exe", Firmware)
                       inst.Button3.PerformClick()
                       Assert.False(File.Exists(older))
                       Assert.True(inst.Visible)
                   End Sub)

        ' A newer one, in a child process since the program ends itself: this test assembly as the update.
        Using server As New Server()
            Server.Put("splicer/application/English/SplicerDataExplorer(9.0.0).exe", File.ReadAllBytes(GetType(Child).Assembly.Location))
            Dim child = Process.Start(New ProcessStartInfo("mono", """" & GetType(Child).Assembly.Location & """ update") With {.UseShellExecute = False})
            Assert.True(child.WaitForExit(60000))
        End Using
        Assert.True(File.Exists(newer))
        ' The update runs on after the program has ended.
        Assert.True(Ui.WaitFor(Function() File.Exists(newer & ".started"), 30))
    End Sub
End Class

' The child process of the self-update test: with "update" it clicks "Update Splicer Data Explorer"
' on the Install page; started with no argument, as the downloaded update, it leaves a mark.
Public Module Child
    Public Sub Main(ByVal args As String())
        If args.Length = 0 Then
            File.WriteAllText(Reflection.Assembly.GetEntryAssembly().Location & ".started", "")
        Else
            Click_Update()
        End If
    End Sub

    Private Sub Click_Update()
        Ui.With_Main(Sub(main, d)
                         main.ToolButton_Install.PerformClick()
                         Ui.Forms.Form_Install.Button3.PerformClick()
                     End Sub)
    End Sub
End Module
