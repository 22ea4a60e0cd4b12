' Stand-in for the System.Windows.Forms.Clipboard members the forms call unqualified.
' Mono's clipboard carries no images, so the image travels in a custom format.
Imports System.Drawing
Imports System.Windows.Forms

Public Class Clipboard
    Const F As String = "SplicerDataExplorer.Image"

    Public Shared Sub SetImage(image As Image)
        System.Windows.Forms.Clipboard.SetData(F, image)
    End Sub

    Public Shared Sub Clear()
        System.Windows.Forms.Clipboard.Clear()
    End Sub

    Public Shared Function GetDataObject() As IDataObject
        Dim d As New DataObject
        Dim b = System.Windows.Forms.Clipboard.GetData(F)
        If b IsNot Nothing Then d.SetData(DataFormats.Bitmap, b)
        Return d
    End Function
End Class
