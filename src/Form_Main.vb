''' <summary>
''' Hosts four page forms in Panel_Page and switches them from the toolbar, always through
''' Show_Page. Show_Page will not leave the Install page while its Check_MousePointer returns True.
''' On leaving Install it closes Install's port and resets the Monitor's port check; on entering
''' Install it hands the Monitor's port to Install first. The Memory button reads address 3300
''' through FsiGetPara, keeps the first line in Mem_Head and lists the rest in the combo, whose
''' selection sends the header and the chosen line to Form_Memory_1.
''' </summary>
Public Class Form_Main

    Declare Function FsiGetPara Lib "FSILib" (ByRef buff As Byte, ByVal addr As UInt32, ByVal size As UInt32) As Integer
    ''' <summary>
    ''' buff(DATA_MAX_LEN) allocates DATA_MAX_LEN + 1 bytes (indexes 0 to 30720), one more than the
    ''' size passed to FsiGetPara.
    ''' </summary>
    Private Const DATA_MAX_LEN As Integer = 30720
    Private Page As Form                    '表示中のページ
    Private Mem_Head As String = ""         'メモリ一覧のヘッダ行

    Private Sub Form_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' TopLevel must be False before a form can be added to another control's Controls;
        ' WinForms throws otherwise.
        For Each pg As Form In New Form() {Form_Monitor, Form_Capture, Form_Memory_1, Form_Install}
            pg.TopLevel = False
            Panel_Page.Controls.Add(pg)
        Next
        Show_Page(Form_Monitor)
    End Sub
    Private Sub Form_Main_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A page's FormClosing is not raised by closing its owner.
        Form_Monitor.Close()
    End Sub

    '//----------------------------------------------------------------------
    '//［処理］ページの切り替え
    '//［返値］False : Install が転送中で切り替えない
    '//----------------------------------------------------------------------
    Private Function Show_Page(ByVal pg As Form) As Boolean
        ' Reselecting the page already shown returns True and changes no port, so callers such as
        ' the Capture button still run their follow-up.
        If pg Is Page Then Return True
        If Page Is Form_Install Then
            If Form_Install.Check_MousePointer() Then Return False
            Form_Install.com_Port_Close()
            Form_Monitor.Com_PCheck_Set(0, "")
        End If
        If pg Is Form_Install Then
            ' Install owns the port; "-1" pauses the Monitor's port check.
            Form_Install.com_Port_set(Form_Monitor.Com_PCheck_Get())
            Form_Monitor.Com_PCheck_Set(1, "-1")
        End If
        If Page IsNot Nothing Then Page.Hide()
        Page = pg
        pg.Show()
        Return True
    End Function

    Private Sub ToolButton_Monitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolButton_Monitor.Click
        Show_Page(Form_Monitor)
    End Sub
    Private Sub ToolButton_Capture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolButton_Capture.Click
        If Show_Page(Form_Capture) Then Form_Capture.Data_Set_Capture()
    End Sub
    Private Sub ToolButton_Install_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolButton_Install.Click
        Show_Page(Form_Install)
    End Sub

    '//----------------------------------------------------------------------
    '//［処理］スプライスメモリ一覧の読み込み (3300)
    '//----------------------------------------------------------------------
    Private Sub ToolButton_Memory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolButton_Memory.Click
        Dim buff(DATA_MAX_LEN) As Byte
        Dim Len_ As Integer
        Dim Line_Array() As String

        If Not Show_Page(Form_Memory_1) Then Exit Sub
        ToolCombo_Memory.Items.Clear()

        For i = 1 To 3
            Len_ = FsiGetPara(buff(0), 3300, DATA_MAX_LEN)
            If Len_ > 0 Then Exit For
        Next
        If Len_ <= 0 Then Exit Sub

        Line_Array = Split(System.Text.Encoding.GetEncoding(932).GetString(buff), vbCrLf)
        For i = 0 To UBound(Line_Array)
            ' The whole zero-filled buffer is decoded, so this test ends the list. For data
            ' "H\r\nA\r\nB" the pieces are "H", "A" and "B" followed by NULs, so B is dropped;
            ' only lines ending in CRLF are kept.
            If Line_Array(i).Contains(vbNullChar) Then Exit For
            If i = 0 Then
                Mem_Head = Line_Array(i)
            Else
                ToolCombo_Memory.Items.Add(Line_Array(i))
            End If
        Next
        ' Setting SelectedIndex raises SelectedIndexChanged, which shows the first entry.
        If ToolCombo_Memory.Items.Count > 0 Then ToolCombo_Memory.SelectedIndex = 0
    End Sub
    Private Sub ToolCombo_Memory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolCombo_Memory.SelectedIndexChanged
        If ToolCombo_Memory.SelectedIndex < 0 Then Exit Sub
        If Not Show_Page(Form_Memory_1) Then Exit Sub
        Form_Memory_1.Data_Set(Mem_Head, ToolCombo_Memory.SelectedItem)
    End Sub
End Class
