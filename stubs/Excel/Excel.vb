' Stand-in for the Microsoft Excel interop members the program calls.
' It reads and writes real .xls files through NPOI.
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Microsoft.Office.Interop.Excel

    ' Empty COM base: instances become RCWs, so Marshal.ReleaseComObject accepts them.
    <ComImport, Guid("5C3E7A10-2B4D-4F61-9A8E-0D1C2B3A4F50")>
    Public Class ComBase
    End Class

    ' Common base: the only caller of ComBase's constructor, so Mono warns about it once.
    Public Class ComObject
        Inherits ComBase
        Friend Shared Function Create(aggregator As IntPtr) As IntPtr
            Return Marshal.GetIUnknownForObject(New Object)
        End Function
    End Class

    Public Enum XlPictureAppearance
        xlScreen = 1
    End Enum

    Public Enum XlCopyPictureFormat
        xlBitmap = 2
    End Enum

    Public Class Application
        Inherits ComObject
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub

        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>
        ''' Empty here; Excel's Quit closes the application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Inherits ComObject
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub

        Public Function Add() As Workbook
            Dim b As New HSSFWorkbook
            b.CreateSheet("Sheet1")
            Return New Workbook With {.B = b}
        End Function

        Public Function Open(Filename As String) As Workbook
            Using s As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                Return New Workbook With {.B = New HSSFWorkbook(s)}
            End Using
        End Function
    End Class

    Public Class Workbook
        Inherits ComObject
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Friend Property B As HSSFWorkbook

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets With {.B = B}
            End Get
        End Property

        Public Sub SaveAs(Filename As String)
            Using s As New FileStream(Filename, FileMode.Create)
                B.Write(s)
            End Using
        End Sub
    End Class

    Public Class Sheets
        Inherits ComObject
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Friend Property B As HSSFWorkbook

        ' 1-based, as in Excel.
        Default Public ReadOnly Property Item(Index As Integer) As Worksheet
            Get
                ' Only a number is taken here; Excel also accepts a sheet name.
                Return New Worksheet With {.B = B, .S = CType(B.GetSheetAt(Index - 1), HSSFSheet)}
            End Get
        End Property
    End Class

    Public Class Worksheet
        Inherits ComObject
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Friend Property B As HSSFWorkbook
        Friend Property S As HSSFSheet
        Friend Property SelR As Integer
        Friend Property SelC As Integer ' selected cell, 0-based

        Public ReadOnly Property Cells As Range
            Get
                Return New Range With {.W = Me, .R2 = 65535, .C2 = 255}
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Dim a = CellRangeAddress.ValueOf(Cell1)
                Return New Range With {.W = Me, .R = a.FirstRow, .C = a.FirstColumn, .R2 = a.LastRow, .C2 = a.LastColumn}
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes With {.W = Me}
            End Get
        End Property

        ' Pictures of the sheet in creation order.
        Friend Function Pictures() As List(Of HSSFPicture)
            Dim p = CType(S.DrawingPatriarch, HSSFPatriarch)
            If p Is Nothing Then Return New List(Of HSSFPicture)
            Return p.Children.OfType(Of HSSFPicture).ToList()
        End Function

        ' Puts the clipboard's picture at the selected cell.
        Public Sub Paste()
            Dim img = CType(Clipboard.GetDataObject().GetData(System.Windows.Forms.DataFormats.Bitmap), Image)
            ' Only a picture can be pasted here; Excel also pastes text or cells from the
            ' clipboard.
            If img Is Nothing Then Throw New COMException("Paste method of Worksheet class failed")
            Dim m As New MemoryStream
            img.Save(m, Imaging.ImageFormat.Png)
            Dim p = If(S.DrawingPatriarch, S.CreateDrawingPatriarch())
            Dim pic = CType(p.CreatePicture(New HSSFClientAnchor(0, 0, 0, 0, SelC, SelR, SelC + 1, SelR + 1),
                                            B.AddPicture(m.ToArray(), PictureType.PNG)), HSSFPicture)
            pic.Resize()
        End Sub
    End Class

    ' A block of cells, 0-based inclusive bounds.
    Public Class Range
        Inherits ComObject
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Friend Property W As Worksheet
        Friend Property R As Integer
        Friend Property C As Integer
        Friend Property R2 As Integer
        Friend Property C2 As Integer

        ' 1-based, relative to the range's top-left cell.
        Default Public ReadOnly Property Item(RowIndex As Integer, ColumnIndex As Integer) As Range
            Get
                Dim r0 = R + RowIndex - 1, c0 = C + ColumnIndex - 1
                Return New Range With {.W = W, .R = r0, .C = c0, .R2 = r0, .C2 = c0}
            End Get
        End Property

        ' Reads the top-left cell; writes a value to every cell, or a 2-D array's covered part.
        Public Property Value As Object
            Get
                ' Only the top-left cell is read, and a formula cell gives Nothing. Excel returns
                ' a 2-D array for a multi-cell range and the computed result for a formula.
                Dim x = W.S.GetRow(R)?.GetCell(C)
                If x Is Nothing Then Return Nothing
                Select Case x.CellType
                    Case CellType.Numeric : Return x.NumericCellValue
                    Case CellType.String : Return x.StringCellValue
                    Case CellType.Boolean : Return x.BooleanCellValue
                End Select
                Return Nothing
            End Get
            Set(v As Object)
                Dim a = TryCast(v, Array)
                For i = 0 To R2 - R
                    For j = 0 To C2 - C
                        Dim x = v
                        If a IsNot Nothing Then
                            ' Cells outside the array, and cells given Nothing, keep their old
                            ' content here; Excel fills the former with #N/A and clears the
                            ' latter.
                            x = If(i <= a.GetUpperBound(0) AndAlso j <= a.GetUpperBound(1), a.GetValue(i, j), Nothing)
                        End If
                        If x Is Nothing Then Continue For
                        Dim cell = If(W.S.GetRow(R + i), W.S.CreateRow(R + i)).CreateCell(C + j)
                        Dim t = Type.GetTypeCode(x.GetType())
                        If t >= TypeCode.SByte AndAlso t <= TypeCode.Decimal Then
                            cell.SetCellValue(CDbl(x))
                        Else
                            cell.SetCellValue(x.ToString())
                        End If
                    Next
                Next
            End Set
        End Property

        Public Sub [Select]()
            W.SelR = R
            W.SelC = C
        End Sub
    End Class

    Public Class Shapes
        Inherits ComObject
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Friend Property W As Worksheet

        ' Pictures are named "Picture 1", "Picture 2"... in the order pasted.
        Public Function Item(Index As String) As Shape
            Dim ps = W.Pictures()
            For k = 0 To ps.Count - 1
                If Index = "Picture " & (k + 1) Then Return New Shape With {.P = ps(k)}
            Next
            Throw New ArgumentException("The item with the specified name wasn't found.")
        End Function
    End Class

    Public Class Shape
        Inherits ComObject
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Friend Property P As HSSFPicture

        ''' <summary>
        ''' Empty here; Excel selects the shape.
        ''' </summary>
        Public Sub [Select]()
        End Sub

        ' Puts the picture on the clipboard as a bitmap.
        Public Sub CopyPicture(Appearance As XlPictureAppearance, Format As XlCopyPictureFormat)
            Using m As New MemoryStream(P.PictureData.Data), img = Image.FromStream(m)
                Clipboard.SetImage(New Bitmap(img))
            End Using
        End Sub
    End Class

End Namespace
