' [excel] Save As and Open of .xls workbooks on the Capture and Memory pages.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

''' <summary>
''' Every test goes through the local With_Main, whose reply fills each file dialog with Target. A
''' test therefore sets Target before the click that opens the dialog.
''' </summary>
Public Class ExcelTests

    ''' <summary>
    ''' Created at the start of each test and deleted with all its contents afterwards, so saved
    ''' workbooks never outlive a test.
    ''' </summary>
    Private Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "SplicerExcelTests")
    ''' <summary>
    ''' The Memory list's header line. Its fields between No. and Column1 (here Date and Splice
    ''' Loss) become the rows of the Memory grid.
    ''' </summary>
    Private Const Mem_Head As String = "No.,Date,Splice Loss,Column1,end"
    ''' <summary>
    ''' Shared and kept between tests, so it must be set again in each test before a dialog opens.
    ''' </summary>
    Private Shared Target As String     ' the path the next file dialog gets

    ' Runs body with the main window; file dialogs get Target, other modal forms OK. Cleans up afterwards.
    Private Shared Sub With_Main(ByVal body As Action(Of SplicerDataExplorer.Form_Main, Dialogs))
        Device.Clear()
        Directory.CreateDirectory(Work)
        Try
            ' File dialogs are told apart by their ComboBox (name and type boxes) and are filled
            ' with Target; message boxes have none and get OK. Dialogs.File returns None, so its
            ' pressed button closes the dialog.
            Ui.With_Main(body, Function(f, s) If(Ui.Find(Of ComboBox)(f) Is Nothing, DialogResult.OK, Dialogs.File(f, Target)))
        Finally
            Device.Clear()
            Directory.Delete(Work, True)
        End Try
    End Sub

    ' Memory list with one record 7 and, when given, its X and Y pictures; then the Memory button.
    Private Shared Function Show_Memory(ByVal main As SplicerDataExplorer.Form_Main, ByVal record As String, ByVal pictures As Boolean) As SplicerDataExplorer.Form_Memory_1
        ' Record 7 takes its pictures from 3107 (X) and 3207 (Y), as record 5 takes them from 3105
        ' and 3205 in FsiLibTests.
        Device.Put_Text("3300", Mem_Head, record)
        If pictures Then
            Device.Put("3107", Device.Png(Color.Red))
            Device.Put("3207", Device.Png(Color.Blue))
        End If
        main.ToolButton_Memory.PerformClick()
        Return Ui.Forms.Form_Memory_1
    End Function

    Private Shared Function Data_Column(ByVal mem As SplicerDataExplorer.Form_Memory_1) As String()
        ' Column 0 holds the item name and column 1 the value. For "7,2026/12/01,0.02,a,b" under
        ' Mem_Head this gives {"2026/12/01", "0.02"}.
        Return mem.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
    End Function

    Private Shared Function Open_Sheet(ByVal p As String) As ISheet
        Using s = File.OpenRead(p)
            ' HSSFWorkbook reads the whole stream in its constructor, so the sheet stays usable
            ' after Using closes the file.
            Return New HSSFWorkbook(s).GetSheetAt(0)
        End Using
    End Function

    Private Shared Function Cell(ByVal s As ISheet, ByVal r As Integer, ByVal c As Integer) As String
        ' A missing row or cell gives "", so absent and empty cells compare alike.
        Return If(s.GetRow(r)?.GetCell(c)?.ToString(), "")
    End Function

    <Fact>
    Public Sub Capture_Save_As_writes_details_label_and_picture()
        With_Main(Sub(main, d)
                      ' Field 0 is the record number 5 and field 7 the Y axis. The non-ASCII
                      ' fields check that code page 932 text reaches the sheet intact.
                      Dim rec = "5,2026/12/01,10,SM,SM,2,良好,Y,25,1013,コメント"
                      Device.Put_Text("2300", rec)
                      ' 2105 is record 5's Capture picture.
                      Device.Put("2105", Device.Png(Color.Blue))
                      main.ToolButton_Capture.PerformClick()
                      Target = Path.Combine(Work, "capture.xls")
                      Ui.Forms.Form_Capture.Button1.PerformClick()

                      Dim s = Open_Sheet(Target)
                      ' Cell is zero-based: (0, 0) is A1 and (14, 1) is B15.
                      Assert.Equal("OPTIONAL", Cell(s, 0, 0))
                      ' B15:D24: item names in B, the record's fields 1-10 in D, C empty.
                      Assert.Equal("Date", Cell(s, 14, 1))
                      Assert.Equal("Comment", Cell(s, 23, 1))
                      Dim f = rec.Split(","c)
                      ' r = 0 reads row 14, D15, holding field 1 "2026/12/01"; r = 9 reads row 23,
                      ' D24, holding field 10.
                      For r = 0 To 9
                          Assert.Equal("", Cell(s, 14 + r, 2))
                          Assert.Equal(f(r + 1), Cell(s, 14 + r, 3))
                      Next
                      ' B25 is empty: no item follows Comment.
                      Assert.Equal("", Cell(s, 24, 1))
                      ' A Y record: label in E2, picture at E3, nothing in B.
                      Assert.Equal("", Cell(s, 1, 1))
                      Assert.Equal("Y", Cell(s, 1, 4))
                      Dim pic = CType(s.DrawingPatriarch, HSSFPatriarch).Children.OfType(Of HSSFPicture)().Single()
                      ' Col1 4 and Row1 2 anchor the picture at E3.
                      Assert.Equal(4, pic.ClientAnchor.Col1)
                      Assert.Equal(2, pic.ClientAnchor.Row1)
                      ' Ui.Argb reads pixel (1, 1), and Device.Png fills the whole image with one
                      ' colour.
                      Using ms As New MemoryStream(pic.PictureData.Data), img As New Bitmap(ms)
                          Assert.Equal(Color.Blue.ToArgb(), Ui.Argb(img))
                      End Using
                  End Sub)
    End Sub

    <Fact>
    Public Sub Memory_Save_As_then_Open_brings_back_data_and_pictures()
        With_Main(Sub(main, d)
                      Dim mem = Show_Memory(main, "7,2026/12/01,0.02,a,b", True)
                      Target = Path.Combine(Work, "memory.xls")
                      mem.Button2.PerformClick()
                      ' The second window, started below, is closed by With_Main's Finally, which
                      ' closes every Form_Main.
                      main.Close()

                      ' A fresh page on the same record, now with other data and no pictures.
                      File.Delete(Path.Combine(Device.Folder, "3107"))
                      File.Delete(Path.Combine(Device.Folder, "3207"))
                      ' The closed default instance is replaced by a new one, so this is a fresh
                      ' page.
                      mem = Show_Memory(Ui.Start_Main(), "7,x,x,a,b", False)
                      Assert.Equal({"x", "x"}, Data_Column(mem))
                      Assert.Null(mem.Pic_Stop_X.Image)

                      ' Button1 opens the workbook saved at Target by Button2 above.
                      mem.Button1.PerformClick()
                      Assert.Equal({"2026/12/01", "0.02"}, Data_Column(mem))
                      Assert.Equal(Color.Red.ToArgb(), Ui.Argb(mem.Pic_Stop_X.Image))
                      Assert.Equal(Color.Blue.ToArgb(), Ui.Argb(mem.Pic_Stop_Y.Image))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Memory_Open_refuses_a_workbook_without_INFORMATION()
        With_Main(Sub(main, d)
                      Dim mem = Show_Memory(main, "7,2026/12/01,0.02,a,b", True)
                      ' Kept so Same can show that a refused Open leaves the very same images in
                      ' place.
                      Dim x = mem.Pic_Stop_X.Image, y = mem.Pic_Stop_Y.Image
                      ' As Capture saves: OPTIONAL in A1, data in D.
                      Dim wb As New HSSFWorkbook
                      Dim s = wb.CreateSheet("Sheet1")
                      s.CreateRow(0).CreateCell(0).SetCellValue("OPTIONAL")
                      ' D15 and D16 hold data as Capture writes it, but there is no INFORMATION
                      ' marker.
                      s.CreateRow(14).CreateCell(3).SetCellValue("other")
                      s.CreateRow(15).CreateCell(3).SetCellValue("other")
                      Target = Path.Combine(Work, "capture.xls")
                      Using f = File.Create(Target)
                          wb.Write(f)
                      End Using

                      mem.Button1.PerformClick()
                      Assert.True(d.Saw("This file format is different."))
                      Assert.Equal({"2026/12/01", "0.02"}, Data_Column(mem))
                      Assert.Same(x, mem.Pic_Stop_X.Image)
                      Assert.Same(y, mem.Pic_Stop_Y.Image)
                  End Sub)
    End Sub
End Class
