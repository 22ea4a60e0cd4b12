' Shows two pictures and a grid of name/value rows, fills them from comma-separated strings plus
' image bytes read through FsiGetPara, and copies them to and from an .xls workbook through Excel
' automation. Open checks the marker in A1, reads column D from row 15 into grid column 1, and
' copies the sheet pictures in through the clipboard. Save writes the same layout back: the
' marker, the grid into B15:D, and the pictures pasted at B3 and E3. Both handlers use the system
' clipboard to move images. They release every COM object they obtain.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO

Public Class Form_Memory_1

#Region "変数・定数"
    ''' <summary>
    ''' Native call into FSILib that writes into buff. The code here treats a positive return as the
    ''' number of bytes read and anything else as a failed read.
    ''' </summary>
    Public Declare Function FsiGetPara Lib "FSILib" (ByRef buff As Byte, ByVal addr As UInt32, ByVal size As UInt32) As Int32
    ''' <summary>
    ''' Marker that Save writes to A1 and that Open requires in A1 before it reads anything else.
    ''' </summary>
    Private Const FNAME_INFOR As String = "INFORMATION"
    ''' <summary>
    ''' Used both as the upper bound of the read buffer and as the byte count requested from
    ''' FsiGetPara.
    ''' </summary>
    Private Const DATA_MAX_LEN As Integer = 30720
    ''' <summary>
    ''' Indexed by meaning: 0 is the wrong file format, 1 is an open failure, 2 is a save failure,
    ''' and 3 is the message shown when Excel cannot be started or the workbook cannot be opened.
    ''' </summary>
    Private Msg_Tbl() As String = {"This file format is different. ", _
        "Failed to open.", _
        "Failed to save.", _
        "Microsoft Excel is not installed."}
#End Region

#Region "初期処理"
    ''' <summary>
    ''' Formロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Memory_1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '行の追加禁止
        DataGridView1.AllowUserToAddRows = False
        '単一行のみ選択可能にする
        DataGridView1.MultiSelect = False
        '行ヘッダーセル
        DataGridView1.RowTemplate.HeaderCell = New myDataGridViewRowHeaderCell()

    End Sub

#End Region

#Region "Openボタン処理"
    ''' <summary>
    ''' Openボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Dlg As New OpenFileDialog
        Dim Pa As IDataObject

        With Dlg
            .Filter = "log files (*.xls)|*.xls"
            .FilterIndex = 1
        End With

        ' The pictures are carried out of Excel on the clipboard below, so it is emptied first.
        Clipboard.Clear()

        If Dlg.ShowDialog() = DialogResult.OK Then

            Dim App As Excel.Application
            Dim Wbks As Excel.Workbooks
            Dim Wbk As Excel.Workbook
            Dim Shts As Excel.Sheets
            Dim Sht As Excel.Worksheet
            Dim Shps As Excel.Shapes
            Try
                '--- Excelオブジェクト自身の取得 ---
                App = New Excel.Application
                '--- ワークブックモジュールの取得 ---
                Wbks = App.Workbooks
                '--- ワークブックオブジェクトの指定 ---
                Wbk = Wbks.Open(Dlg.FileName)
                '--- ワークシートモジュールの取得 ---
                Shts = Wbk.Worksheets
                '--- ワークシートオブジェクトの指定 ---
                Sht = Shts(1)
                ' The Shapes collection is kept so the pictures can later be looked up by name.
                Shps = Sht.Shapes

            Catch ex As Exception
                ' Any exception while starting Excel or opening the workbook ends here, before the
                ' release steps at the end of the handler run.
                MsgBox(Msg_Tbl(3) + vbCrLf, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ERROR")
                Exit Sub
            End Try
            Dim Shp As Excel.Shape
            Dim i As Integer
            Dim ms As String

            Try
                '--- Cellオブジェクトの取得 ---
                Dim cls As Excel.Range = Sht.Cells

                '---- シートのセルオブジェクトの取得 ---
                Dim CellRange As Excel.Range

                '---- INFORMATION ---
                CellRange = cls(1, 1)
                'Cell(1,1)の値を読み込む
                ms = (CellRange.Value)
                ' Each Range is released as soon as its value is read, so no COM reference is left
                ' holding Excel.
                Marshal.ReleaseComObject(CellRange)

                ' A1 must hold the marker that Save writes; any other value shows Msg_Tbl(0) and
                ' leaves the form unchanged.
                If ms = FNAME_INFOR Then

                    '初期化
                    Pic_Stop_X.Image = Nothing
                    ' Both pictures are cleared first, so a picture whose flag cell is empty stays
                    ' blank.
                    Pic_Stop_Y.Image = Nothing

                    '画像Filter stopX
                    CellRange = cls(2, 2)
                    'Cell(2,2)の値を読み込む
                    ms = (CellRange.Value)
                    Marshal.ReleaseComObject(CellRange)
                    ' Save writes B2 only when the X picture exists. An empty cell reads as
                    ' Nothing here, so the shape lookup is skipped.
                    If Not (ms Is Nothing) Then
                        Shp = Shps.Item("Picture 1")
                        Shp.Select()
                        Shp.CopyPicture(Excel.XlPictureAppearance.xlScreen, Excel.XlCopyPictureFormat.xlBitmap)
                        Marshal.ReleaseComObject(Shp)

                        ' The bitmap that CopyPicture put on the clipboard is read back. If no
                        ' bitmap format is present, the picture stays empty.
                        Pa = Clipboard.GetDataObject
                        If Pa.GetDataPresent(DataFormats.Bitmap) Then
                            Pic_Stop_X.Image = Pa.GetData(DataFormats.Bitmap)
                        End If
                    End If

                    '画像Filter stopY
                    CellRange = cls(2, 5)
                    'Cell(2,5)の値を読み込む
                    ms = (CellRange.Value)
                    Marshal.ReleaseComObject(CellRange)
                    ' E2 plays the same flag role for the Y picture and "Picture 2".
                    If Not (ms Is Nothing) Then
                        Shp = Shps.Item("Picture 2")
                        Shp.Select()
                        Shp.CopyPicture(Excel.XlPictureAppearance.xlScreen, Excel.XlCopyPictureFormat.xlBitmap)
                        Marshal.ReleaseComObject(Shp)

                        Pa = Clipboard.GetDataObject
                        If Pa.GetDataPresent(DataFormats.Bitmap) Then
                            Pic_Stop_Y.Image = Pa.GetData(DataFormats.Bitmap)
                        End If
                    End If

                    '--- Control Data ---
                    For i = 0 To DataGridView1.RowCount - 1
                        ' Grid row i maps to sheet row i + 15 in column D, where Save writes grid
                        ' column 1. Only rows the grid already has are filled, so extra rows in
                        ' the file are ignored.
                        CellRange = cls(i + 15, 4)
                        DataGridView1.Item(1, i).Value() = (CellRange.Value)
                        Marshal.ReleaseComObject(CellRange)
                    Next

                Else
                    MsgBox(Msg_Tbl(0), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Information")
                End If

                Marshal.ReleaseComObject(cls)

            Catch ex As Exception
                ' Read errors show the exception text but still fall through to the Excel shutdown
                ' below.
                MsgBox(Msg_Tbl(1) + vbCrLf + "(" + ex.Message + ")", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ERROR")
            End Try

            '--- Excelオブジェクト自身（解放） ---
            App.Quit()
            ' Objects are released in reverse order of acquisition, after Quit, so the Excel
            ' process can exit.
            Marshal.ReleaseComObject(Shps)
            Marshal.ReleaseComObject(Sht)
            Marshal.ReleaseComObject(Shts)
            Marshal.ReleaseComObject(Wbk)
            Marshal.ReleaseComObject(Wbks)
            Marshal.ReleaseComObject(App)
        End If

    End Sub
#End Region

#Region "Saveボタン処理"
    ''' <summary>
    ''' Saveボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>TableLayoutPanel1と比率固定を考えると後付もできるが、
    ''' 小さく表示されているとLayout崩れが發生するので小細工はしない</remarks>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim z As Integer
        Dim y As Integer
        Dim Dlg As New SaveFileDialog
        Dlg.Filter = "log files (*.xls)|*.xls"
        Dlg.FilterIndex = 1

        If Dlg.ShowDialog() = DialogResult.OK Then

            ' An existing file is deleted first, so SaveAs writes a new file at that path.
            If System.IO.File.Exists(Dlg.FileName) Then
                System.IO.File.Delete(Dlg.FileName)
            End If

            Dim App As Excel.Application
            Dim Wbks As Excel.Workbooks
            Dim Wbk As Excel.Workbook
            Dim Shts As Excel.Sheets
            Dim Sht As Excel.Worksheet
            Try
                '--- Excelオブジェクト自身の取得 ---
                App = New Excel.Application

                '--- ワークブックモジュールの取得 ---
                Wbks = App.Workbooks

                '--- ワークブックオブジェクトの生成 ---
                Wbk = Wbks.Add

                '--- ワークシートモジュールの取得 ---
                Shts = Wbk.Worksheets

                '--- ワークシートオブジェクトの取得 ---
                Sht = Shts(1)

            Catch ex As Exception
                MsgBox(Msg_Tbl(3) + vbCrLf, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ERROR")
                Exit Sub
            End Try

            Try
                '配列定義
                Dim Data(155, 3) As Object

                '--- Cellオブジェクトの取得 ---
                Dim cls As Excel.Range = Sht.Cells

                '---- シートのセルオブジェクトの取得 ---
                Dim CellRange As Excel.Range

                '-- INFORMATION--
                CellRange = cls(1, 1)
                CellRange.Value = FNAME_INFOR
                Marshal.ReleaseComObject(CellRange)

                '--- Control Data ---
                For z = 0 To DataGridView1.RowCount - 1
                    For y = 0 To DataGridView1.ColumnCount - 1
                        Data(z, y * 2) = DataGridView1.Item(y, z).Value
                    Next
                Next
                ' The range height follows the grid; for example, 20 rows give "B15:D34". Only the
                ' array cells that fall inside that range reach the sheet.
                CellRange = Sht.Range("B15:D" + CStr(14 + DataGridView1.RowCount))
                CellRange.Value = Data
                Marshal.ReleaseComObject(CellRange)
                Marshal.ReleaseComObject(cls)

                '--- Picture  ---
                If Not (Pic_Stop_X.Image Is Nothing) Then
                    cls = Sht.Cells
                    ' B2 receives the label text, which also serves as the flag Open checks before
                    ' it looks for "Picture 1".
                    CellRange = cls(2, 2)
                    CellRange.Value = Label1.Text
                    Clipboard.SetImage(Pic_Stop_X.Image)
                    Marshal.ReleaseComObject(cls)

                    '---- シートのセルオブジェクトの取得 ---
                    cls = Sht.Range("B3")
                    ' Selecting B3 makes Paste place the clipboard image with its corner at that
                    ' cell.
                    cls.Select()
                    Sht.Paste()
                    Marshal.ReleaseComObject(CellRange)
                    Marshal.ReleaseComObject(cls)
                End If

                If Not (Pic_Stop_Y.Image Is Nothing) Then
                    cls = Sht.Cells
                    CellRange = cls(2, 5)
                    ' E2 and E3 mirror the B2 and B3 handling for the Y picture.
                    CellRange.Value = Label2.Text
                    Clipboard.SetImage(Pic_Stop_Y.Image)
                    Marshal.ReleaseComObject(cls)

                    '---- シートのセルオブジェクトの取得 ---
                    cls = Sht.Range("E3")
                    cls.Select()
                    Sht.Paste()
                    Marshal.ReleaseComObject(CellRange)
                    Marshal.ReleaseComObject(cls)
                End If
                ' Saves only after every cell write and paste above has succeeded; any exception
                ' skips the save and shows Msg_Tbl(2).
                Wbk.SaveAs(Dlg.FileName)

            Catch ex As Exception
                MsgBox(Msg_Tbl(2) + vbCrLf + "(" + ex.Message + ")", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ERROR")
            End Try

            '--- Excelオブジェクト自身（解放） ---
            App.Quit()
            Marshal.ReleaseComObject(Sht)
            Marshal.ReleaseComObject(Shts)
            Marshal.ReleaseComObject(Wbk)
            Marshal.ReleaseComObject(Wbks)
            Marshal.ReleaseComObject(App)
        End If

    End Sub
#End Region

#Region "DataGridView"

    ''' <summary>
    ''' Draws a 1-based row number at the left of each row, with sender used late-bound as the grid.
    ''' Single digits are shifted right by 10 pixels and longer numbers by 7; for example, index 8
    ''' draws "9" at x + 10 and index 9 draws "10" at x + 7.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)

        Dim indexNo As Integer = e.RowIndex + 1
        Dim px As Integer
        Dim py As Integer

        px = e.RowBounds.Location.X
        py = e.RowBounds.Location.Y
        px += IIf(indexNo < 10, 10, 7)
        Using rowHeadBrush As System.Drawing.SolidBrush = _
            New System.Drawing.SolidBrush(sender.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString(indexNo.ToString(), _
                sender.DefaultCellStyle.Font, rowHeadBrush, px, py + 4)
        End Using
    End Sub

    Private Sub DataGridView2_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)

        ' Every part except the focus rectangle is painted, and Handled stops the default painting
        ' from drawing it again.
        Dim paintParts As DataGridViewPaintParts = e.PaintParts And Not DataGridViewPaintParts.Focus
        e.Paint(e.ClipBounds, paintParts)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A row header cell that the form installs through the row template in Load.
    ''' </summary>
    Public Class myDataGridViewRowHeaderCell
        Inherits DataGridViewRowHeaderCell

        Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
            ByVal clipBounds As System.Drawing.Rectangle, _
            ByVal cellBounds As System.Drawing.Rectangle, _
            ByVal rowIndex As Integer, _
            ByVal cellState As System.Windows.Forms.DataGridViewElementStates, _
            ByVal value As Object, _
            ByVal formattedValue As Object, _
            ByVal errorText As String, _
            ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, _
            ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, _
            ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)
            ' Paints the header with the ContentBackground part removed from whatever parts the
            ' grid requested.
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts And Not DataGridViewPaintParts.ContentBackground)
        End Sub
    End Class

    ''' <summary>
    ''' Hed_Data and Get_Data are parallel comma lists. Element 0 of the data is the key for the
    ''' image reads, and each later pair becomes a grid row.
    ''' </summary>
    Public Sub Data_Set(ByVal Hed_Data As String, ByVal Get_Data As String)

        ' Holds DATA_MAX_LEN + 1 bytes, because the VB bound is inclusive. FsiGetPara gets Buff(0)
        ' by reference as the start of that space.
        Dim Buff(DATA_MAX_LEN) As Byte
        Dim INF_HED() As String = Split(Hed_Data, ",")
        Dim DATA() As String = Split(Get_Data, ",")
        Dim MapAdd() As Integer = {3100, 3200}
        Dim i, k, rsize, index As Integer
        Dim img As Image = Nothing

        DataGridView1.Rows.Clear()
        DataGridView1.CurrentCell = Nothing

        ' The loop skips element 0 and the last element, and stops at the first header containing
        ' "Column". For example, "ID,Gain,Column1,End" with "5,10,x,y" adds one row, Gain = 10.
        For i = 1 To UBound(INF_HED) - 1

            If INF_HED(i).Contains("Column") Then
                Exit For
            Else
                index = DataGridView1.Rows.Add
                DataGridView1.Item(0, index).Value = INF_HED(i)
                DataGridView1.Item(1, index).Value = DATA(i)
            End If
        Next

        Pic_Stop_X.Image = Nothing
        Pic_Stop_Y.Image = Nothing

        ' A blank key leaves both pictures empty. A non-numeric key makes CInt throw.
        If Len(Trim(DATA(0))) = 0 Then
            Exit Sub
        Else
            k = CInt(DATA(0))
        End If

        For i = 1 To 3
            ' Each image gets up to three attempts. The X image is read from 3100 + k; with k = 5,
            ' that is 3105.
            rsize = FsiGetPara(Buff(0), (MapAdd(0) + k), DATA_MAX_LEN)
            If 0 < rsize Then
                Exit For
            End If
        Next

        ' If the X read fails, the method returns without trying the Y image.
        If rsize <= 0 Then
            Exit Sub
        Else
            ' A copy: an image read from a stream needs the stream, and Buff is read into again.
            Using ms As New MemoryStream(Buff), src As Image = Image.FromStream(ms)
                img = New Bitmap(src)
            End Using
            Pic_Stop_X.SizeMode = PictureBoxSizeMode.StretchImage
            Pic_Stop_X.Image = img
            Threading.Thread.Sleep(50)
        End If

        For i = 1 To 3
            ' The Y image is read from 3200 + k with the same retry rule.
            rsize = FsiGetPara(Buff(0), (MapAdd(1) + k), DATA_MAX_LEN)
            If 0 < rsize Then
                Exit For
            End If
        Next

        If rsize <= 0 Then
            Exit Sub
        Else
            ' A copy: an image read from a stream needs the stream, and Buff is read into again.
            Using ms As New MemoryStream(Buff), src As Image = Image.FromStream(ms)
                img = New Bitmap(src)
            End Using
            Pic_Stop_Y.SizeMode = PictureBoxSizeMode.StretchImage
            Pic_Stop_Y.Image = img
            Threading.Thread.Sleep(50)
        End If
    End Sub

    Private Sub Form_Memory_1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Keeps each picture at a 4:3 ratio sized to half the panel. For an 800x400 panel, 600 >
        ' 400, so the height becomes 200 and the width 267. For a 400x400 panel, the width becomes
        ' 200 and the height 150.
        If ((TableLayoutPanel1.Width * 0.75) > TableLayoutPanel1.Height) Then
            Pic_Stop_X.Height = CInt(TableLayoutPanel1.Height / 2)
            Pic_Stop_X.Width = CInt(Pic_Stop_X.Height / 0.75)
        Else
            Pic_Stop_X.Width = CInt(TableLayoutPanel1.Width / 2)
            Pic_Stop_X.Height = CInt(Pic_Stop_X.Width * 0.75)
        End If

        ''-- PictureBox --
        Pic_Stop_X.Left = CInt((TableLayoutPanel1.Width / 4) - (Pic_Stop_X.Width / 2))
        Pic_Stop_X.Top = CInt((TableLayoutPanel1.Height / 4) - (Pic_Stop_X.Height / 2))
        Pic_Stop_Y.Width = Pic_Stop_X.Width
        Pic_Stop_Y.Height = Pic_Stop_X.Height
        Pic_Stop_Y.Left = Pic_Stop_X.Left
        Pic_Stop_Y.Top = Pic_Stop_X.Top
        ''-- Label --
        Label1.Left = CInt((TableLayoutPanel1.Left + (TableLayoutPanel1.Width / 4)))
        Label2.Left = CInt(Label1.Left + (TableLayoutPanel1.Width / 2))

    End Sub

    ''' <summary>
    ''' Starts a copy drag of the picture's image, and does nothing when the box is empty.
    ''' </summary>
    Private Sub Pic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic_Stop_X.MouseDown, Pic_Stop_Y.MouseDown

        If IsNothing(sender.Image) Then
            Exit Sub
        End If
        sender.DoDragDrop(sender.Image, DragDropEffects.Copy)
    End Sub
#End Region
End Class
