' Shows capture records read through the FSILib library: Data_Set_Capture fetches a
' comma-separated record list, puts one record per row in DataGridView1, and shows the first
' record down DataGridView2 against the Cap_Name_Tbl labels. GData_Set fetches that record's
' picture into the X or the Y picture box. Picture_No and In_Flag are shared by Data_Set_Capture,
' CellEnter and GData_Set. CellEnter does nothing until Data_Set_Capture has filled both grids.
' Button1 exports the shown record and pictures to a spreadsheet through Excel automation, and the
' pictures can be dragged out as copies.
Imports System.IO
Imports System.Threading
Imports System.Text
Imports System.Data
Imports System.Management

Public Class Form_Capture

    ''' <summary>
    ''' Get parameter data from device.<BR/>
    ''' Used when capturing applicaion.<BR/>
    ''' Return true, if the connection of device is active or return false.
    ''' </summary>
    ''' <param name="buff">A variable that has been substituted by data repository structure.</param>
    ''' <param name="addr">Parameter address to get.</param>
    ''' <param name="size">Size of parameter to get.</param>
    ''' <returns>Read data length</returns>
    Public Declare Function FsiGetPara Lib "FSILib" _
        (ByRef buff As Byte, ByVal addr As UInteger, ByVal size As UInteger) As Integer
    ''' <summary>
    ''' Text written to cell A1 of every exported sheet.
    ''' </summary>
    Private Const FNAME_OPTIONAL As String = "OPTIONAL"
    ''' <summary>
    ''' Length passed to FsiGetPara; buffers declared with this upper bound hold DATA_MAX_LEN + 1
    ''' bytes, because a VB array bound is the last index.
    ''' </summary>
    Private Const DATA_MAX_LEN = 30720
    ''' <summary>
    ''' Row of DataGridView1 currently shown in DataGridView2 and the pictures; CellEnter compares
    ''' against it to skip reloading the same row.
    ''' </summary>
    Private Picture_No As Integer
    ''' <summary>
    ''' Set while CellEnter updates DataGridView2 and the pictures, so a nested CellEnter during
    ''' that update returns at once.
    ''' </summary>
    Private In_Flag As Boolean = False

    Class myDataGridViewRowHeaderCell
        Inherits DataGridViewRowHeaderCell
        Protected Overloads Overrides Sub Paint(ByVal _
           graphics As System.Drawing.Graphics, ByVal _
           clipBounds As System.Drawing.Rectangle, ByVal _
           cellBounds As System.Drawing.Rectangle, ByVal _
           rowIndex As Integer, ByVal _
           cellState As DataGridViewElementStates, ByVal _
           value As Object, ByVal _
           formattedValue As Object, ByVal _
           errorText As String, ByVal _
           cellStyle As DataGridViewCellStyle, ByVal _
           advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal _
           paintParts As DataGridViewPaintParts)
            ' Delegates with ContentBackground removed from paintParts; every other part paints as
            ' the base cell would.
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, _
               cellState, value, formattedValue, errorText, cellStyle, _
               advancedBorderStyle, (paintParts And Not DataGridViewPaintParts.ContentBackground))
        End Sub
    End Class

    ''' <summary>
    ''' Labels for DataGridView2 rows; the empty entry ends the row-building loop, giving 10 rows.
    ''' Label i shows DataGridView1 column i + 1, so "Date" comes from column 1 and "Field X
    ''' &lt;=&gt; Y" (index 6) from column 7, the column GData_Set reads as its X/Y flag.
    ''' </summary>
    Private Cap_Name_Tbl() As String = {"Date", "Fusion Program No.", "Left Fiber Type", "Right Fiber Type", _
                            "Arc count", "Messeage", "Field X <=> Y", "Temperature[deg.C]", "Pressure[hPa]", "Comment", _
                            ""}

    ''' <summary>
    ''' Index 0 is shown when saving fails, index 1 when the Excel application cannot be created.
    ''' </summary>
    Private Msg_Tbl() As String = {"Failed to save.", "Microsoft Excel is not installed."}

    Private Sub Form_Capture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' masterとなるDataGridView1の設定
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.MultiSelect = False

        ' 行ヘッダにカーソルがあたっても選択レコードの色を変えない
        DataGridView1.RowTemplate.HeaderCell = New myDataGridViewRowHeaderCell()

        ' slaveとなるDataGridView2の設定
        DataGridView2.AllowUserToAddRows = False
        DataGridView2.MultiSelect = False

        ' 行ヘッダにカーソルがあたっても選択レコードの色を変えない
        DataGridView2.RowTemplate.HeaderCell = New myDataGridViewRowHeaderCell()

    End Sub
    ''' <summary>
    ''' Save the displayed capture data to excel file when the button was pressed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Flow: ask for a path, create a workbook, write A1, write DataGridView2 into B15
        ' downward, paste each shown picture under its label, save, then quit Excel and release
        ' every COM object.
        Dim i, j As Integer
        Dim sfile As SaveFileDialog = New SaveFileDialog

        sfile.Filter = "log files (*.xls)|*.xls"
        sfile.FilterIndex = 1

        If sfile.ShowDialog() = DialogResult.OK Then

            ' Any existing file at the chosen path is deleted before the workbook is saved there.
            If System.IO.File.Exists(sfile.FileName) Then
                System.IO.File.Delete(sfile.FileName)
            End If

            Dim xlApp As Excel.Application
            Dim xlBook As Excel.Workbook
            Dim xlBooks As Excel.Workbooks
            Dim xlSheet As Excel.Worksheet
            Dim xlSheets As Excel.Sheets

            '今回のExcel操作(Excel Application生成、Sheet選択)
            Try
                ' If any of these steps throws, the user sees Msg_Tbl(1) and the method returns
                ' before any sheet is written.
                xlApp = New Excel.Application
                xlBooks = xlApp.Workbooks
                xlBook = xlBooks.Add
                xlSheets = xlBook.Worksheets
                xlSheet = xlSheets(1)
            Catch ex As Exception
                MsgBox(Msg_Tbl(1) & vbCrLf, MsgBoxStyle.Exclamation, "ERROR")
                Exit Sub
            End Try

            Try

                ' Rows of varr are grid rows; DataGridView2 column i goes to array column i * 2,
                ' so labels land in column B and values in column D, with C left empty. Example:
                ' 10 grid rows fill B15:D24; Excel writes only the part of the array that fits the
                ' range.
                Dim varr(20, 3) As Object
                Dim xlRange As Excel.Range
                Dim xlCells As Excel.Range

                '予約欄
                xlCells = xlSheet.Cells
                xlRange = xlCells(1, 1)
                xlRange.Value = FNAME_OPTIONAL
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlRange)

                'DataGridView2の値を保存
                For j = 0 To DataGridView2.RowCount - 1
                    For i = 0 To DataGridView2.ColumnCount - 1
                        varr(j, i * 2) = DataGridView2(i, j).Value
                    Next
                Next

                xlRange = xlSheet.Range("B15:D" & 14 + DataGridView2.RowCount)
                xlRange.Value = varr

                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlRange)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlCells)

                ' The X picture goes to the sheet by way of the clipboard: Label1 text in B2, the
                ' image pasted at B3. The clipboard's earlier contents are replaced.
                If Pic_Stop_X.Image IsNot Nothing Then
                    xlCells = xlSheet.Cells
                    xlRange = xlCells(2, 2)
                    xlRange.Value = Label1.Text

                    Clipboard.SetImage(Pic_Stop_X.Image)
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(xlCells)

                    xlCells = xlSheet.Range("B3")
                    xlCells.Select()
                    xlSheet.Paste()
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(xlRange)
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(xlCells)
                End If

                ' Same as the X picture, with Label2 in E2 and the image at E3.
                If Pic_Stop_Y.Image IsNot Nothing Then
                    xlCells = xlSheet.Cells
                    xlRange = xlCells(2, 5)
                    xlRange.Value = Label2.Text

                    Clipboard.SetImage(Pic_Stop_Y.Image)
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(xlCells)

                    xlCells = xlSheet.Range("E3")
                    xlCells.Select()
                    xlSheet.Paste()
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(xlRange)
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(xlCells)

                End If

                xlBook.SaveAs(sfile.FileName)

            Catch ex As Exception
                MsgBox(Msg_Tbl(0) & vbCrLf & "(" & ex.Message & ")", MsgBoxStyle.Exclamation, "ERROR")
            End Try

            ' Quits Excel and releases the objects in child-to-parent order, whether or not the
            ' save succeeded.
            xlApp.Quit()

            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlSheet)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlSheets)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlBook)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlBooks)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)

        End If
    End Sub
    ''' <summary>
    ''' Draws a corresponding number on the row header.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, _
            ByVal e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint

        ' Row numbers shown are one-based.
        Dim index As Integer = e.RowIndex + 1
        Dim x As Integer = e.RowBounds.Location.X
        ' Single-digit numbers are shifted 10 px right and longer ones 7 px, e.g. row 9 at x + 10
        ' and row 10 at x + 7; the text sits 4 px below the row top.
        Dim y As Integer = e.RowBounds.Location.Y

        ' X 位置を修正
        x = x + IIf(index < 10, 10, 7)

        ' sender is typed Object, so RowHeadersDefaultCellStyle and DefaultCellStyle are resolved
        ' by late binding at run time.
        Using b As New SolidBrush(sender.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString(index.ToString, sender.DefaultCellStyle.Font, b, x, y + 4)
        End Using

    End Sub

    Private Sub DataGridView2_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        ' Paints the cell without its focus rectangle; Handled = True stops the grid from painting
        ' the cell again by default.
        Dim paintParts = e.PaintParts And Not DataGridViewPaintParts.Focus
        e.Paint(e.ClipBounds, paintParts)
        e.Handled = True
    End Sub

    Private Sub DataGridView1_CellEnter(ByVal sender As System.Object, _
                                        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        Dim i As Integer

        ' Nothing is loaded yet, so there is no record to show.
        If DataGridView1.RowCount = 0 Or DataGridView2.RowCount = 0 Then
            Exit Sub
        End If

        ' Entering another cell of the row already shown causes no reload.
        If Picture_No = e.RowIndex Then
            Exit Sub
        End If

        If In_Flag Then
            Exit Sub
        Else
            In_Flag = True
        End If

        Picture_No = e.RowIndex
        For i = 0 To DataGridView2.RowCount - 1
            ' DataGridView2 row i takes column i + 1 of the entered row, matching the label order
            ' in Cap_Name_Tbl.
            DataGridView2(1, i).Value = DataGridView1(i + 1, Picture_No).Value
        Next

        ' Column 7 holds the X/Y flag and column 0 the picture number for GData_Set.
        GData_Set(DataGridView1(7, Picture_No).Value, DataGridView1(0, Picture_No).Value)

        In_Flag = False
    End Sub

    ''' <summary>
    ''' Read capture information by FSI Driver DLL. 
    ''' Reads Fusion points by comma separated values per line.<BR/>
    ''' It also read the first picture in the data table. 
    ''' </summary>
    ''' <returns>False if the failed </returns>
    ''' <remarks></remarks>
    Public Function Data_Set_Capture() As Boolean

        ' Filled by FsiGetPara with the record list from address 2300.
        Dim buff(DATA_MAX_LEN) As Byte
        Dim i As Integer
        Dim Str_Array() As String
        Dim Line_Array() As String
        Dim Len_ As Integer
        Dim XY_flg As String

        Dim result_flag As Boolean = False

        DataGridView1.Rows.Clear()

        ' Up to three attempts; the loop stops at the first positive length.
        For i = 1 To 3
            Len_ = FsiGetPara(buff(0), 2300, DATA_MAX_LEN)
            If Len_ > 0 Then
                Exit For
            End If
        Next

        ' All three reads returned zero or less, so the function returns False with DataGridView1
        ' left empty.
        If Len_ <= 0 Then
            Return result_flag
        End If

        ' convert to list
        Dim Line_Str As String = System.Text.Encoding.GetEncoding(932).GetString(buff)
        ' The buffer is decoded with code page 932 and split into lines on CR+LF.
        Line_Array = Split(Line_Str, vbCrLf)

        Dim row_id As Integer
        For Each Str_Array_Tmp In Line_Array
            ' The zero-filled tail of the buffer marks the end of data; the first line containing
            ' a null and every line after it are dropped. Example: "a,b" CRLF "c,d" followed by
            ' nulls gives one row, "a,b", because "c,d" has no CRLF before the nulls.
            If Str_Array_Tmp.Contains(vbNullChar) Then
                Exit For
            End If
            Str_Array = Split(Str_Array_Tmp, ",")


            ' Each comma field goes to the next column in order; empty fields are stored as "".
            row_id = DataGridView1.Rows.Add()

            i = 0
            For Each Str_Unit_Tmp In Str_Array
                DataGridView1(i, row_id).Value = IIf(Len(Str_Unit_Tmp) = 0, "", Str_Unit_Tmp)
                i = i + 1
            Next
        Next

        ' No complete line: no record to show.
        If DataGridView1.RowCount = 0 Then
            ' Returns False when no complete line was found.
            Return result_flag
        End If

        '画面下部分の格子を作る(行数だけ表示)
        DataGridView2.Rows.Clear()
        ' Clearing the current cell before adding rows keeps the grid from selecting a cell while
        ' it is being rebuilt.
        DataGridView2.CurrentCell = Nothing

        i = 0
        ' Adds one row per label until the empty entry that ends Cap_Name_Tbl.
        While Cap_Name_Tbl(i) <> ""
            DataGridView2.Rows.Add()
            DataGridView2(0, i).Value = Cap_Name_Tbl(i)
            i = i + 1
        End While

        '２行目を表示
        For i = 0 To DataGridView2.RowCount - 1
            ' Row 0 of DataGridView1, the first record, is shown.
            DataGridView2(1, i).Value = DataGridView1(i + 1, 0).Value
        Next

        XY_flg = DataGridView1(7, 0).Value
        GData_Set(XY_flg, DataGridView1(0, 0).Value)
        ' With Picture_No at 0, entering row 0 later does not fetch its picture again.
        Picture_No = 0

        result_flag = True

        Return result_flag
    End Function
    ''' <summary>
    ''' Read the color picture data from the capture application by FSI driver DLL, 
    ''' and draw pictures on the form.<BR/>
    ''' - XY_flg  : Capture data X or Y data.<BR/>
    ''' - Pic_no : Picture number of capture data.<BR/>
    ''' </summary>
    ''' <param name="XY_flg"></param>
    ''' <param name="Pic_no"></param>
    ''' <remarks></remarks>
    Sub GData_Set(ByVal XY_flg As String, ByVal Pic_no As String)

        Dim buff(DATA_MAX_LEN) As Byte
        Dim no As Integer
        Dim Len_ As Integer

        ' Both boxes are cleared first, so a blank number or a failed read leaves no picture
        ' shown.
        Pic_Stop_X.Image = Nothing
        Pic_Stop_Y.Image = Nothing

        If Len(Trim(Pic_no)) = 0 Then
            Exit Sub
        End If

        ' CInt throws if the number is not numeric.
        no = CInt(Pic_no)

        Dim img As Image = Nothing

        For j = 1 To 3
            ' The picture is read from address 2100 plus its number, e.g. picture 3 from 2103; up
            ' to three attempts, as in Data_Set_Capture.
            Len_ = FsiGetPara(buff(0), 2100 + no, DATA_MAX_LEN)
            If Len_ > 0 Then
                Exit For
            End If
        Next

        If Len_ <= 0 Then
            Exit Sub
        End If

        ' A copy: an image read from a stream needs the stream while it is used.
        Using m As New MemoryStream(buff), src As Image = Image.FromStream(m)
            img = New Bitmap(src)
        End Using

        ' Any "X" in the flag shows the image in the X box; every other value uses the Y box. Only
        ' one box holds a picture at a time.
        If XY_flg.Contains("X") Then
            Pic_Stop_X.SizeMode = PictureBoxSizeMode.StretchImage
            Pic_Stop_X.Image = img
            Pic_Stop_Y.Image = Nothing
        Else
            Pic_Stop_Y.SizeMode = PictureBoxSizeMode.StretchImage
            Pic_Stop_Y.Image = img
            Pic_Stop_X.Image = Nothing
        End If

        ' Blocks the UI thread for 50 ms after each picture load.
        Thread.Sleep(50)
    End Sub
    ''' <summary>
    ''' Adjust position and size of pictures in form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Form_Capture_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Me.Resize

        ' Keeps a 4:3 picture at half the panel's width or height. Example: panel 800x400, 600 >
        ' 400, so height 200 and width 267; panel 400x600 gives width 200 and height 150.
        If TableLayoutPanel1.Width * 0.75 > TableLayoutPanel1.Height Then
            Pic_Stop_X.Height = CInt(TableLayoutPanel1.Height / 2)
            Pic_Stop_X.Width = CInt(Pic_Stop_X.Height / 0.75)
        Else
            Pic_Stop_X.Width = CInt(TableLayoutPanel1.Width / 2)
            Pic_Stop_X.Height = CInt(Pic_Stop_X.Width * 0.75)
        End If

        ' Centres the picture on the point one quarter across and down the panel; for 800x400 that
        ' is Left about 66, Top 0.
        Pic_Stop_X.Left = CInt(TableLayoutPanel1.Width / 4 - Pic_Stop_X.Width / 2)
        Pic_Stop_X.Top = CInt(TableLayoutPanel1.Height / 4 - Pic_Stop_X.Height / 2)

        ' The Y picture takes the same size and Left/Top values as the X picture.
        Pic_Stop_Y.Width = Pic_Stop_X.Width
        Pic_Stop_Y.Height = Pic_Stop_X.Height
        Pic_Stop_Y.Left = Pic_Stop_X.Left
        Pic_Stop_Y.Top = Pic_Stop_X.Top

        ' Label1 is set from the panel's left edge plus the picture width, less 20 px; Label2 sits
        ' half a panel width to its right.
        Label1.Left = TableLayoutPanel1.Left + Pic_Stop_X.Width - 20
        Label2.Left = CInt(Label1.Left + (TableLayoutPanel1.Width / 2))
    End Sub
    ''' <summary>
    ''' Copy the Image to other applications by drug & drop.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Pic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
      Handles Pic_Stop_X.MouseDown, Pic_Stop_Y.MouseDown
        ' sender is late-bound; the picture box's image is offered to the drop target as a copy
        ' only when one is shown.
        If Not IsNothing(sender.Image) Then
            sender.DoDragDrop(sender.Image, DragDropEffects.Copy)
        End If
    End Sub
End Class
