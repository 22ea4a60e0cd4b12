' Test helpers: one WinForms thread for every test, and answers to the program's modal dialogs.
Imports System.Threading
Imports System.Runtime.ExceptionServices

Public Module Ui
    Private Pump As Control

    ' Runs body on the one UI thread and rethrows what it threw.
    Public Sub Run(ByVal body As Action)
        SyncLock GetType(Ui)
            If Pump Is Nothing Then
                Dim ready As New ManualResetEvent(False)
                Dim t As New Thread(Sub()
                                        Pump = New Control()
                                        Pump.CreateControl()
                                        ready.Set()
                                        Application.Run()
                                    End Sub)
                t.IsBackground = True
                t.Start()
                ready.WaitOne()
            End If
        End SyncLock
        Dim err As Exception = Nothing
        Pump.Invoke(Sub()
                        Try
                            body()
                        Catch ex As Exception
                            err = ex
                        End Try
                    End Sub)
        If err IsNot Nothing Then ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ' Pumps messages until done() holds or the seconds pass; returns done().
    Public Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim limit = DateTime.Now.AddSeconds(seconds)
        While Not done() AndAlso DateTime.Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return done()
    End Function

    ' The default instances of the UI thread (they are per thread).
    Friend ReadOnly Property Forms As SplicerDataExplorer.My.MyProject.MyForms
        Get
            Return SplicerDataExplorer.My.MyProject.Forms
        End Get
    End Property

    ' The main window as the program starts it, with the Monitor's own message answered by dialogs.
    Public Function Start_Main() As SplicerDataExplorer.Form_Main
        Dim main = Forms.Form_Main
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ' Runs body on the UI thread with the main window as the program starts it and its modal forms
    ' answered by reply (default OK); closes the window afterwards.
    Public Sub With_Main(ByVal body As Action(Of SplicerDataExplorer.Form_Main, Dialogs), Optional ByVal reply As Func(Of Form, String, DialogResult) = Nothing)
        Run(Sub()
                Using d As New Dialogs(reply)
                    Dim main = Start_Main()
                    Try
                        body(main, d)
                    Finally
                        ' The body may have started another one.
                        For Each m In Application.OpenForms.OfType(Of SplicerDataExplorer.Form_Main)().ToList()
                            m.Close()
                        Next
                    End Try
                End Using
            End Sub)
    End Sub

    ' The colour of an image's pixel (1, 1), as ARGB.
    Public Function Argb(ByVal img As Image) As Integer
        Return CType(img, Bitmap).GetPixel(1, 1).ToArgb()
    End Function

    ' Finds a control of type T (by name, when given) anywhere below parent.
    Public Function Find(Of T As Control)(ByVal parent As Control, Optional ByVal name As String = Nothing) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso (name Is Nothing OrElse c.Text = name) Then Return CType(c, T)
            Dim inner = Find(Of T)(c, name)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function
End Module

' The splicer's memory as the FSILib stand-in sees it: one file per address in FSILIB_DIR.
Public Module Device
    Public ReadOnly Property Folder As String
        Get
            Return Environment.GetEnvironmentVariable("FSILIB_DIR")
        End Get
    End Property

    ' Empties the folder.
    Public Sub Clear()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Put(ByVal name As String, ByVal data As Byte())
        File.WriteAllBytes(Path.Combine(Folder, name), data)
    End Sub

    ' Lines in code page 932, each ended by vbCrLf.
    Public Sub Put_Text(ByVal name As String, ByVal ParamArray lines As String())
        Put(name, Text.Encoding.GetEncoding(932).GetBytes(String.Join("", lines.Select(Function(l) l & vbCrLf))))
    End Sub

    ' A small PNG of one colour.
    Public Function Png(ByVal color As Color) As Byte()
        Using bmp As New Bitmap(8, 6), ms As New MemoryStream()
            Using g = Graphics.FromImage(bmp)
                g.Clear(color)
            End Using
            bmp.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    Public Function Read(ByVal name As String) As String
        Dim p = Path.Combine(Folder, name)
        Return If(File.Exists(p), File.ReadAllText(p), "")
    End Function
End Module

' Answers each modal form the program shows (message boxes, dialogs, file dialogs) while it lives.
Public Class Dialogs
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly Reply As Func(Of Form, String, DialogResult)
    Private ReadOnly Done As New HashSet(Of Form)
    Private WithEvents Tick As New System.Windows.Forms.Timer With {.Interval = 100}

    ' reply gets each modal form with its text and gives the result that closes it (None: leave it).
    Public Sub New(Optional ByVal reply As Func(Of Form, String, DialogResult) = Nothing)
        Me.Reply = If(reply, Function(f, s) DialogResult.OK)
        Tick.Start()
    End Sub

    Private Sub Tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tick.Tick
        ' A dialog's default instance is shown again after it was answered and hidden.
        Done.RemoveWhere(Function(x) Not x.Visible)
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso Not Done.Contains(f) Then
                Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim text = If(field Is Nothing, f.Text, CStr(field.GetValue(f)))
                Seen.Add(text)
                Dim r = Reply(f, text)
                If r <> DialogResult.None Then
                    Done.Add(f)
                    f.DialogResult = r
                End If
            End If
        Next
    End Sub

    ' Fills a file dialog's name box with path and presses its Open or Save button.
    Public Shared Function File(ByVal f As Form, ByVal path As String) As DialogResult
        ' The name box is the editable one; the file type box is a drop-down list.
        f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = path
        ' Shows path's folder: Mono's Open and Save otherwise show a message (unanswered during this tick) when the folder shown, from ~/.mono/mwf_config, is missing.
        Dim view = f.Controls.Cast(Of Control)().First(Function(c) c.GetType().Name = "MWFFileView")
        ' Mono's folder reader thread calls BeginInvoke on the view: let each end before the dialog closes, or it throws and ends the process.
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim vfs = view.GetType().GetField("vfs", flags).GetValue(view)
        Dim reader = vfs.GetType().GetField("worker", flags)
        CType(reader.GetValue(vfs), Threading.Thread)?.Join(10000)
        view.GetType().GetMethod("ChangeDirectory", {GetType(Object), GetType(String)}).Invoke(view, {Nothing, IO.Path.GetDirectoryName(path)})
        CType(reader.GetValue(vfs), Threading.Thread)?.Join(10000)
        For Each b In {"&Open", "&Save", "Open", "Save"}
            Dim button = Find(Of Button)(f, b)
            If button IsNot Nothing Then
                button.PerformClick()
                Exit For
            End If
        Next
        Return DialogResult.None
    End Function

    ' Whether any text seen so far contains part.
    Public Function Saw(ByVal part As String) As Boolean
        Return Seen.Any(Function(s) s IsNot Nothing AndAlso s.Contains(part))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Dispose()
    End Sub
End Class

' The splicer stand-in (out/Splicer.exe) on a pseudo-terminal, listed as /dev/ttyUSB9 and reachable as
' COM3 in the working folder; it writes what it is sent to Image. Disposing it stops it.
Public Class Splicer
    Implements IDisposable
    Public Const Port As String = "/dev/ttyUSB9"
    Public ReadOnly Image As String = Path.Combine(Path.GetTempPath(), "splicer-image.bin")
    Private ReadOnly Proc As Process

    ' args: more options, e.g. "-model", "S153A", "-prog", "12345", "-boot", "-crc".
    Public Sub New(ByVal ParamArray args As String())
        File.Delete(Image)
        Dim info As New ProcessStartInfo("mono", "Splicer.exe -usb 9 -com COM3 -o " & Image & " " & String.Join(" ", args))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Proc = Process.Start(info)
        Do
            Dim line = Proc.StandardOutput.ReadLine()
            If line Is Nothing Then Throw New InvalidOperationException("the splicer stand-in did not start")
            If line.StartsWith("READY") Then Exit Do
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", CStr(Proc.Id)).WaitForExit()
        Proc.WaitForExit()
    End Sub
End Class
