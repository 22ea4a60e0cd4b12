Imports System
Imports System.IO
Imports System.Net
Imports System.Net.FtpWebRequest
Imports System.Runtime.InteropServices
''' <summary>
''' Updates a fusion splicer's firmware over a serial port using files from FTP. Button2 or Button4
''' finds the device, reads its model and number and checks the password. Button2 then lists the
''' model's .bin files on the server, while Button4 picks a local .bin. Button1 streams the chosen
''' file to the device. Button3 replaces this tool with a newer installer from the server. A wait
''' cursor marks a transfer in progress, and SerialPort1, Ver_Flag, Type_Name, Serial_Name and
''' Serial_Dir carry state from the connect step to the install step.
''' </summary>
Public Class Form_Install
    Inherits Form

    '<上書きモジュール>'
    Private Const SEND_DATA_LEN As Integer = 128
    ''' <summary>
    ''' Upper bound of the progress bar; com_Progress_Up stops counting here so ProgressBar.Value
    ''' never goes past Maximum, which would throw.
    ''' </summary>
    Private Const PROGRESS_MAX As Integer = 205
    ''' <summary>
    ''' First byte of each data frame sent by ComUsb_Download_File. A frame is this byte, the block
    ''' number, its bitwise complement, 128 payload bytes padded with &amp;H1A, and a one-byte
    ''' checksum, 132 bytes in all.
    ''' </summary>
    Private Const SEND_HED_DATA As Byte = 1

    '<ファイル名フルパス>'
    Private Const NET_GET_DIR As String = "ftp://updates.example/splicer/application/English/"
    ''' <summary>
    ''' Firmware folders, one per model family. Button2 copies one into Serial_Dir by matching
    ''' substrings of Type_Name, and Button1 appends the chosen listing name to it.
    ''' </summary>
    Private Const NET_GET_DIR1 As String = "ftp://updates.example/splicer/software/S123_AM4/"
    Private Const NET_GET_DIR2 As String = "ftp://updates.example/splicer/software/S123_M8M12/"
    Private Const NET_GET_DIR3 As String = "ftp://updates.example/splicer/software/S153/"
    Private Const NET_GET_DIR4 As String = "ftp://updates.example/splicer/software/S178/"
    Private Const NET_GET_DIR5 As String = "ftp://updates.example/splicer/software/NJ001/"
    Private Const NET_GET_DIR6 As String = "ftp://updates.example/splicer/software/S178LDF/"


    '<FTPユーザー設定>'
    Private Const NET_ID As String = "anonymous"
    ''' <summary>
    ''' Used together with NET_ID for every FTP listing and download in this form.
    ''' </summary>
    Private Const NET_PASS As String = "anonymous"

    '<ComPortナンバー>'
    Private Port_CNo As String
    Private Folder_Name As String
    ''' <summary>
    ''' Model text taken from the version reply by com_Ver_Get. It starts empty, so if no version
    ''' has been read yet, Button2 finds no model match and reports the machine as unsupported.
    ''' </summary>
    Private Type_Name As String = ""
    ''' <summary>
    ''' Five-digit number built by com_Ver_Get; the password dialog's text has to contain it.
    ''' </summary>
    Private Serial_Name As String
    ''' <summary>
    ''' Server folder chosen by Button2; Button1 prefixes the selected grid entry with it to form
    ''' the download address.
    ''' </summary>
    Private Serial_Dir As String
    ''' <summary>
    ''' Running progress count for the current install, reset by Button1 and raised by
    ''' com_Progress_Up.
    ''' </summary>
    Private Prog_Cnt As Integer
    ''' <summary>
    ''' Set True when the device answers with its boot prompt or reports a version containing A01,
    ''' A02 or A03. Button1 then keeps using the open port instead of scanning again, and
    ''' com_Port_Close closes the port only when this is set.
    ''' </summary>
    Private Ver_Flag As Boolean = False
    ''' <summary>
    ''' Messages are picked by index across the form: 0 warning, 1-2 no connection, 3 download
    ''' failure, 4 done, 5-8 install error, 9-10 connection not confirmed, 11-12 file not reachable
    ''' and cancel, 13 unsupported model, 14 bad password, 15-18 stage texts. Inserting or
    ''' reordering entries changes what every caller shows.
    ''' </summary>
    Private Msg_Tbl() As String = { _
            "Caution!!!" & vbCrLf & vbCrLf & _
            "All Fusion programs and Heater programs are initialized after" & vbCrLf & _
            "performing Software update. It means that the customized" & vbCrLf & _
            "programs are deleted and any changes of parameters are" & vbCrLf & _
            "initialized." & vbCrLf & _
            "Before performing Software update, we recommend receiving" & vbCrLf & _
            "CSV files of Fusion programs and Heater programs by the" & vbCrLf & _
            "function 'Parameter Edit'. By sending these CSV. files after" & vbCrLf & _
            "Software update, All Fusion programs and Heater programs will" & vbCrLf & _
            "be restored. If you accept them, please click 'Yes' to continue." & vbCrLf & _
            vbCrLf & _
            "Please change to the AC power supply.", _
            "PC Tool could not connect to Fusion Splicer. ", _
            "Please reconnect a USB cable 5 seconds later after pull out it.", _
            "Failed to download.", _
            "Update is completed. ", _
            "The error occurred while Installing. ", _
            "Please do the reconnection with the Fusion Splicer as shown below. ", _
            "  1.Please pull out the USB cable from the Fusion Splicer. ", _
            "  2.Please turn off a power supply of the Fusion Splicer. ", _
            "The connection with the Fusion Splicer was not confirmed. ", _
            "Please contact your local representative. ", _
            "The file was not able to be referred. ", _
            "Update was canceled", _
            "This Fusion splicer is unsupported machine type from Internet update.", _
            "Password verification failed. ", _
            "Sending...", _
            "Erasing...", _
            "Writig...", _
            "Finish", _
            ""}

#Region "DLL Reference"
    ''' <summary>
    ''' Native entry points in FSILib. com_Port_Init passes key code &amp;H22 here when
    ''' FsiGetVideoStatus reports 1, before scanning for the device.
    ''' </summary>
    Public Declare Ansi Function FsiSetKey Lib "FSILib" (ByVal keycode As UInteger) As Integer

    Public Declare Ansi Function FsiGetVideoStatus Lib "FSILib" () As Integer

#End Region

#Region "Internet Install関連処理"

    ''' <summary>
    ''' Row header cell installed through the grid's RowTemplate so that every added row uses it.
    ''' </summary>
    Class myDataGridViewRowHeaderCell
        Inherits DataGridViewRowHeaderCell

        Protected Overrides Sub Paint( _
        ByVal graphics As Graphics, _
        ByVal clipBounds As Rectangle, _
        ByVal cellBounds As Rectangle, _
        ByVal rowIndex As Integer, _
        ByVal cellState As DataGridViewElementStates, _
        ByVal value As Object, _
        ByVal formattedValue As Object, _
        ByVal errorText As String, _
        ByVal cellStyle As DataGridViewCellStyle, _
        ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
        ByVal paintParts As DataGridViewPaintParts)
            ' Paints the header with the ContentBackground part masked out; the row number is
            ' drawn afterwards by DataGridView1_RowPostPaint.
            MyBase.Paint( _
                graphics, clipBounds, cellBounds, rowIndex, _
                cellState, value, formattedValue, errorText, _
                cellStyle, advancedBorderStyle, _
                paintParts And Not DataGridViewPaintParts.ContentBackground)
        End Sub

    End Class

    Private Sub Form_Install_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.MultiSelect = False
        ' Only rows created after this point pick up the template header cell, so it has to be set
        ' before any rows are added.
        DataGridView1.RowTemplate.HeaderCell = New myDataGridViewRowHeaderCell
        ProgressBar.Minimum = 0
        ProgressBar.Maximum = PROGRESS_MAX
        ' ReportProgress throws unless WorkerReportsProgress is True, and com_Progress_Up calls it
        ' throughout a transfer.
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
    End Sub

    ''' <summary>
    ''' Connects to the device and identifies it. After the password and warning checks, it fills
    ''' the grid with the .bin files from the server folder for the device's model.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim File_Result As Integer

        '演算中のためのリターン'
        If Me.Cursor = Cursors.WaitCursor Then
            ' A wait cursor means Button1 is in the middle of a transfer, so every button returns
            ' immediately while it is set.
            Exit Sub
        End If

        ProgressBar.Value = 0

        DataGridView1.Rows.Clear()
        TextBox2.Text = ""
        TextBox3.Text = ""

        '<ポート接続>'
        File_Result = com_Port_Init()
        ' com_Port_Init returns 0 when no device answered, 1 for a boot prompt and -1 for a shell
        ' prompt. Only the shell case can be asked for version, model and number, so the boot case
        ' skips straight to the warning.
        If (File_Result = 0) Then
            Exit Sub
        ElseIf (File_Result = 1) Then
            Ver_Flag = True
        Else
            '<コマンドを送る>'
            File_Result = com_Ver_Get()
            If (File_Result = False) Then
                Exit Sub
            End If

            ' A version containing A01, A02 or A03 keeps the port open for the install. Any other
            ' version closes it, so Button1 reconnects through com_Port_Init.
            If (TextBox3.Text.Contains("A01")) Or (TextBox3.Text.Contains("A02")) Or (TextBox3.Text.Contains("A03")) Then
                Ver_Flag = True
            Else
                SerialPort1.Close()
            End If

            '<パスワード設定画面>'
            If (Dialog_Password.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            Else
                ' Uses Contains rather than equality, so any entry holding the five-digit
                ' Serial_Name passes; for example, Serial_Name "00042" matches "X00042".
                If Not (Dialog_Password.TextBox1.Text.Contains(Serial_Name)) Then
                    MsgBox(Msg_Tbl(14), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "ERROR")
                    Exit Sub
                End If
            End If
        End If

        ' This warning must be answered Yes on every path, including the boot-prompt path that
        ' skips the password.
        If (MsgBox(Msg_Tbl(0), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Information") = MsgBoxResult.No) Then
            Exit Sub
        End If

        ' Tested top to bottom on substrings, so a model must contain one of these markers. For
        ' example, Type_Name "S123M8" fails the first test and lands in NET_GET_DIR2. Anything
        ' unmatched, including an empty Type_Name, stops here.
        If (Type_Name.Contains("S123A")) Or (Type_Name.Contains("S123C")) Or (Type_Name.Contains("S123D")) Or (Type_Name.Contains("S123M4")) Then
            Serial_Dir = NET_GET_DIR1
        ElseIf (Type_Name.Contains("S123M8")) Or (Type_Name.Contains("S123M12")) Then
            Serial_Dir = NET_GET_DIR2
        ElseIf (Type_Name.Contains("S153A")) Then
            Serial_Dir = NET_GET_DIR3
        ElseIf (Type_Name.Contains("S178A")) Then
            Serial_Dir = NET_GET_DIR4
        ElseIf (Type_Name.Contains("NJ001")) Then
            Serial_Dir = NET_GET_DIR5
        ElseIf (Type_Name.Contains("S178LDF")) Then
            Serial_Dir = NET_GET_DIR6
        Else
            MsgBox(Msg_Tbl(13), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "ERROR")
            Exit Sub
        End If

        '<ファイルリストの一覧の作成>'
        com_File_Name_Set()

    End Sub

    ''' <summary>
    ''' Reads the version from the server installer's file name and removes installers lying in the
    ''' current directory. If the server version is newer, it downloads the installer to the temp
    ''' folder, starts it and ends this process.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim up_ver_str As String
        Dim Res_Str() As String
        Dim Res_Str1() As String
        Dim temp_str As String
        Dim DIR_STR As String
        Dim up_ver As Version = Nothing


        '演算中のためのリターン'
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If

        ProgressBar.Value = 0

        'アップデートアプリファイル名とバージョンを取得'
        up_ver_str = com_Up_Ver_Get()
        ' An empty name means the listing held no .exe or the listing failed; in the second case
        ' com_Up_Ver_Get has already shown its message.
        If (up_ver_str = "") Then
            Exit Sub
        End If
        Res_Str = Split(up_ver_str, ")")
        Res_Str1 = Split(Res_Str(0), "(")

        temp_str = Res_Str1(1) + ".0"

        'Exe Fileの削除を行う'
        DIR_STR = Directory.GetCurrentDirectory()
        ' Removes every file in the current directory whose name ends in ").exe". This runs before
        ' the version check, so it happens even when no update follows.
        If (DIR_STR.Length > 1) Then
            Dim File1_Str() As String = Directory.GetFiles(DIR_STR, "*).exe")
            Dim file1 As String
            For Each file1 In File1_Str
                File.Delete(file1)
            Next file1
        End If

        'Fileのバージョンを取得'
        DIR_STR = My.Application.Info.Version.ToString()

        'バージョンを比較（最新の場合）'
        If Version.TryParse(temp_str, up_ver) Then
            ' Exits when the server version is not newer than this assembly's version. When the
            ' name does not parse as a Version, the two strings are compared as text instead.
            If (up_ver <= My.Application.Info.Version) Then
                Exit Sub
            End If
        ElseIf (temp_str <= DIR_STR) Then
            Exit Sub
        End If

        'ファイルのダウンロード'
        DIR_STR = NET_GET_DIR + up_ver_str
        ' The installer is saved in the temp folder under its server file name and then started.
        ' End then terminates this application at once.
        temp_str = IO.Path.GetTempPath & up_ver_str
        If com_File_Copy(DIR_STR, temp_str) = False Then
            Exit Sub
        End If

        'アプリケーションの起動'
        System.Diagnostics.Process.Start(temp_str)
        End

    End Sub

    ''' <summary>
    ''' Installs the selected firmware file. A local path in TextBox2 (set by Button4) is sent as
    ''' is. Otherwise the current grid row's name is fetched from Serial_Dir into the startup
    ''' folder, sent, and that copy deleted.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim File_STR As String
        Dim File_Result As Integer
        Dim temp_str As String

        '演算中のためのリターン'
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If

        ProgressBar.Value = 0
        Prog_Cnt = 0
        TextBox1.Text = ""

        '動作確認のメッセージ、必要部品の告知　"Yes"など'
        If (TextBox2.Text <> "") Or (DataGridView1.RowCount <> 0) Then
            ' Nothing happens unless Button2 or Button4 has produced a file. The rules dialog must
            ' then be accepted before anything is downloaded or sent.
            If (Dialog_rules.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If
            'Fileの状況を確認'
            If (TextBox2.Text = "") Then
                'ComboBoxより選択されたファイル'
                File_Result = DataGridView1.CurrentRow.Index
                ' Cell 0 holds the bare file name from the FTP listing, so it forms both the
                ' server address and the local copy's name.
                File_STR = Serial_Dir & DataGridView1.Rows(File_Result).Cells(0).Value
                temp_str = Application.StartupPath + "\" & DataGridView1.Rows(File_Result).Cells(0).Value

                '組み込むユーザープログラムをサーバからコピー'
                If com_File_Copy(File_STR, temp_str) = False Then
                    MsgBox(Msg_Tbl(11) + vbCrLf + vbCrLf + Msg_Tbl(12), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ERROR")
                    Exit Sub
                End If

                'ポート接続'
                If (Ver_Flag = False) Or (SerialPort1.IsOpen = False) Then
                    ' The port is reopened only when the connect step did not leave it open. A 0
                    ' result means no device answered, and com_Port_Init has already told the
                    ' user.
                    File_Result = com_Port_Init()
                    If (File_Result = 0) Then
                        Exit Sub
                    End If
                End If
                ' The wait cursor is the busy flag tested by every button and by
                ' Check_MousePointer. The Finally resets it and closes the port even if the
                ' transfer throws.
                Me.Cursor = Cursors.WaitCursor
                Try
                    'ファイルのインストール'
                    ComUsb_Download_File(temp_str)
                Finally
                    SerialPort1.Close()
                    Me.Cursor = Cursors.Default
                End Try

                ' The downloaded copy is removed after the transfer whatever ComUsb_Download_File
                ' returned.
                File.Delete(temp_str)
            Else
                'File名直接入力'
                temp_str = TextBox2.Text

                'ポート接続'
                If (Ver_Flag = False) Or (SerialPort1.IsOpen = False) Then
                    ' Same reconnect rule as the server branch; the user's own file is never
                    ' copied or deleted in this branch.
                    File_Result = com_Port_Init()
                    If (File_Result = 0) Then
                        Exit Sub
                    End If
                End If
                Me.Cursor = Cursors.WaitCursor
                Try
                    'ファイルのインストール'
                    ComUsb_Download_File(temp_str)
                Finally
                    SerialPort1.Close()
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws each row's 1-based number in its header after the row is painted. Rows 1 to 9 are
    ''' shifted 10 pixels right and longer numbers 7 pixels, and the text sits 4 pixels below the
    ''' row top.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(sender As Object, _
    e As DataGridViewRowPostPaintEventArgs) _
    Handles DataGridView1.RowPostPaint

        '行番号を描画する
        Dim rowNum As Integer = e.RowIndex + 1
        Dim pos_x As Integer = e.RowBounds.Location.X
        Dim pos_y As Integer = e.RowBounds.Location.Y

        '上のコントロールとの間隔を調節
        pos_x = pos_x + IIf(rowNum < 10, 10, 7)

        ' sender is used late-bound as the grid, supplying the header fore colour for the brush
        ' and the default font for the text; the brush is disposed after each row.
        Using row_brush As New SolidBrush(sender.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString(rowNum.ToString, _
                CType(sender.DefaultCellStyle.Font, Font), _
                row_brush, _
                pos_x, _
                pos_y + 4)
        End Using
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' Progress values come only from com_Progress_Up or PROGRESS_MAX, so they stay within the
        ' bar's 0..205 range.
        ProgressBar.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Moves the progress count up by one, holding it at PROGRESS_MAX, and reports it through
    ''' BackgroundWorker1 to ProgressBar. The long waits in the transfer call this every few polls
    ''' so the bar keeps moving.
    ''' </summary>
    Private Sub com_Progress_Up()
        '<ダウンロード中のプログレスバーの更新>'
        If (Prog_Cnt < PROGRESS_MAX) Then
            Prog_Cnt += 1
        End If
        'ProgressBarを動かすため'
        BackgroundWorker1.ReportProgress(Prog_Cnt)
    End Sub

    ''' <summary>
    ''' Returns True when the port is already open or opens now. Any exception while opening is
    ''' swallowed and gives False, which lets the scan in ComUsb_Port move on.
    ''' </summary>
    Private Function ComUsb_Port_Open() As Boolean
        Dim WK_Result As Boolean = False

        '<USBポートオープン>'
        If (SerialPort1.IsOpen = True) Then
            WK_Result = True
        Else
            Try
                'USBポートオープン'
                SerialPort1.Open()
                WK_Result = True
            Catch ex As Exception
            End Try
        End If

        Return WK_Result
    End Function


    ''' <summary>
    ''' Scans COM1 to COM30, sending a carriage return on each port that opens and searching the
    ''' reply for a prompt. Returns -1 for a shell prompt, 1 for a boot prompt and 0 when no port
    ''' answered. On success the port stays open and its name is kept in Port_CNo; ports that fail
    ''' are closed.
    ''' </summary>
    Private Function ComUsb_Port() As Integer
        Dim WK_Result As Integer = 0
        Dim RC_Result As Integer
        Dim Port_No As Integer
        Dim Response_String As String
        Dim Receive_Byte() As Char

        Try
            '<USB Port番号のスキャン>'
            For Port_No = 1 To 30
                SerialPort1.PortName = "COM" & Port_No
                '<USBポートオープン>'
                If (ComUsb_Port_Open() = False) Then
                    Continue For
                End If

                SerialPort1.Write(vbCr)
                System.Threading.Thread.Sleep(500)

                ' The buffer holds at least 81 chars, or more when more are waiting, and only what
                ' is waiting is read. Slots not filled stay null chars, which do not affect the
                ' prompt search.
                ReDim Receive_Byte(Math.Max(80, SerialPort1.BytesToRead))
                RC_Result = SerialPort1.Read(Receive_Byte, 0, Math.Min(SerialPort1.BytesToRead, Receive_Byte.Length))
                Response_String = New String(Receive_Byte)

                RC_Result = Response_String.IndexOf("SHELL>>")
                If (0 > RC_Result) Then
                    ' If the reply contains "SE" but no shell prompt, the code sends "CR" and two
                    ' carriage returns half a second apart, then searches the new reply for the
                    ' shell prompt.
                    If (Response_String.Contains("SE")) Then
                        SerialPort1.Write("C")
                        SerialPort1.Write("R")
                        SerialPort1.Write(vbCr)
                        System.Threading.Thread.Sleep(500)
                        SerialPort1.Write(vbCr)
                        System.Threading.Thread.Sleep(500)
                        RC_Result = SerialPort1.Read(Receive_Byte, 0, Math.Min(SerialPort1.BytesToRead, Receive_Byte.Length))
                        Response_String = New String(Receive_Byte)
                        RC_Result = Response_String.IndexOf("SHELL>>")
                    End If

                    ' The boot prompt is checked last, so it is recognised on the first reply or
                    ' after the "CR" retry. RC_Result then points at it, so the test below accepts
                    ' the port.
                    If (Response_String.Contains("BOOT>>")) Then
                        WK_Result = 1
                        RC_Result = Response_String.IndexOf("BOOT>>")
                    End If
                End If

                ' Any prompt found ends the scan. A 1 already set for the boot prompt is kept;
                ' otherwise the shell case is marked -1.
                If (0 <= RC_Result) Then
                    Port_CNo = SerialPort1.PortName
                    If (WK_Result = 0) Then
                        WK_Result = -1
                    End If

                    Exit For
                Else
                    SerialPort1.Close()
                End If
            Next
        Catch ex As Exception
            ' Any exception ends the whole scan, closes the current port and returns whatever
            ' result was set so far.
            SerialPort1.Close()
        End Try
        Return WK_Result

    End Function

    ''' <summary>
    ''' Returns the low byte of the sum of the first check_len bytes as two hex digits, counting
    ''' each missing byte up to 128 as &amp;H1A. The largest possible sum, 128 × 255 = 32640, fits
    ''' in a Short, so the sum cannot overflow.
    ''' </summary>
    Private Function ComUsb_CheckSum(ByVal check_data() As Byte, _
                             ByVal check_len As Integer) As String

        Dim WK_Result As String
        Dim Check_Cnt As Integer
        Dim Check_Short As Short = 0

        For Check_Cnt = 0 To check_len - 1
            Check_Short = Check_Short + check_data(Check_Cnt)
        Next
        If (check_len <> SEND_DATA_LEN) Then
            For Check_Cnt = 0 To SEND_DATA_LEN - check_len - 1
                Check_Short = Check_Short + &H1A
            Next
        End If

        ' The sum is formatted as four hex digits and the last two kept; for example, a sum of
        ' 4660 gives "1234" and then "34".
        WK_Result = Check_Short.ToString("X4")
        WK_Result = WK_Result.Substring(2,2)

        Return WK_Result

    End Function

    'Response Get'
    Private Function ComUsb_Response(ByVal check_name As String, ByVal rec_cnt As Integer, ByVal sleep_time As Integer) As String
        ' Polls up to rec_cnt + 1 times, sleep_time ms apart, for check_name in the received text.
        ' It raises the progress bar every 15 polls and lets the form process messages between
        ' polls. Success means the text was found before the polls ran out: after Exit For the
        ' counter is at most rec_cnt, while a full loop leaves it at rec_cnt + 1. With 400 and 200
        ' the wait lasts about 80 seconds.
        Dim WK_Result As Boolean = False
        Dim Looking_Count As Integer
        Dim Analyze_String As String
        Dim Receive_Byte() As Char

        '<FTHファイル転送時 実行部>'
        ReDim Receive_Byte(2000)
        For Looking_Count = 0 To rec_cnt
            'ProgressBarを動かすため'
            If (0 = (Looking_Count Mod 15)) Then
                com_Progress_Up()
            End If

            'メッセージスタック'
            My.Application.DoEvents()

            ' Each read overwrites the 2001-char buffer from index 0, so text left further along
            ' by earlier reads can still match.
            SerialPort1.Read(Receive_Byte, 0, SerialPort1.BytesToRead)
            Analyze_String = New String(Receive_Byte)
            If (True = Analyze_String.Contains(check_name)) Then
                Exit For
            End If
            System.Threading.Thread.Sleep(sleep_time)

        Next
        If (rec_cnt >= Looking_Count) Then
            WK_Result = True
        End If
        Return WK_Result
    End Function

    ''' <summary>
    ''' Sends file_name in 132-byte frames, then takes the device through its end-of-transfer, save,
    ''' erase and flash-write stages, each gated on a prompt reply. Every failure shows a message
    ''' and returns False. Only full success returns True and sends the reset.
    ''' </summary>
    Private Function ComUsb_Download_File(ByVal file_name As String) As Boolean
        Dim SendCommand_Byte() As Byte
        Dim WK_Result As Boolean = False
        Dim RC_Result As Integer
        Dim Command_String As String
        Dim Receive_Byte() As Byte
        Dim Receive_Len As Integer
        Dim File_Byte() As Byte
        Dim File_block_Block As Integer
        Dim File_one_Block() As Byte
        Dim File_size As Integer
        Dim Send_No_Count As Integer
        Dim Send_Data_Cnt As Integer
        Dim Error_Cnt As Integer
        Dim Check_Block() As Byte
        Dim File_Block_No() As Byte
        Dim Send_One_Block() As Byte
        Dim Send_CheckSum_Block() As Byte

        '<書き込み開始の通知 & ファイルデータのロード＆Length取得>'
        '書き込むファイルの読み出し処理'
        SerialPort1.Write("d")
        ' The "dl" command and "ay" answer open the transfer. The device is given about 5.5
        ' seconds (11 sleeps of 500 ms) before polling starts.
        SerialPort1.Write("l")
        SerialPort1.Write(vbCr)
        SerialPort1.Write("a")
        SerialPort1.Write("y")

        'ProgressBarを動かすため'
        For Error_Cnt = 0 To 10
            If (0 = Error_Cnt Mod 5) Then
                com_Progress_Up()
            End If
            'メッセージスタック'
            My.Application.DoEvents()
            '0.5s待ち'
            System.Threading.Thread.Sleep(500)
        Next

        'Response Get'
        For Error_Cnt = 0 To 25
            'ProgressBarを動かすため'
            If (0 = Error_Cnt Mod 5) Then
                com_Progress_Up()
            End If
            'メッセージスタック'
            My.Application.DoEvents()

            '0.5s待ち'
            System.Threading.Thread.Sleep(500)
            ' When nothing is waiting, ReDim to -1 makes an empty array and the 0-byte read
            ' returns 0, so the first-byte test is skipped. Up to 26 polls (about 13 s) wait for a
            ' reply starting with &H15 before any block is sent.
            Receive_Len = SerialPort1.BytesToRead()
            ReDim Receive_Byte(Receive_Len - 1)
            RC_Result = SerialPort1.Read(Receive_Byte, 0, Receive_Len)
            If (False = (RC_Result = 0)) Then
                If (&H15 = Receive_Byte(0)) Then
                    Exit For
                End If
            End If
        Next

        'エラーチェック'
        If (Error_Cnt > 25) Then
            ' Error_Cnt reaches 26 only when the loop ran out without any poll seeing &H15.
            MsgBox(Msg_Tbl(5) & vbCrLf & vbCrLf & _
                   Msg_Tbl(6) & vbCrLf & vbCrLf & _
                   Msg_Tbl(7) & vbCrLf & _
                   Msg_Tbl(8), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ERROR")
            Exit Function
        End If

        ' SendCommand_Byte holds the 3 header bytes of a frame and Check_Block holds its checksum
        ' byte.
        ReDim SendCommand_Byte(2)
        ReDim Check_Block(1)
        ReDim File_Block_No(1)

        '<ファイルの書き込みブロック数の計算用ファイルデータのロード＆Length取得>'
        File_Byte = File.ReadAllBytes(file_name)

        'ファイルLength及びブロックデータ数の取得'
        File_size = File_Byte.Length

        '総ブロック数の取得'
        Send_Data_Cnt = 0
        ' Block numbers start at 1 and wrap from 255 to 0. Send_Data_Cnt counts blocks and gives
        ' each block's offset in the file.
        File_block_Block = 1
        TextBox1.Text = Msg_Tbl(15)
        'ファイルデータの送信'
        Do Until (File_size <= 0)

            'ProgressBarを動かすため'
            If (0 = Send_Data_Cnt Mod 100) Then
                com_Progress_Up()
            End If
            'メッセージスタック'
            My.Application.DoEvents()

            ' For example, a 300-byte file gives blocks of 128, 128 and 44 bytes, numbered 1, 2
            ' and 3. File_size goes 300, 172, 44, -84 and the loop ends. The 44-byte block is
            ' padded with 84 bytes of &H1A.
            Send_No_Count = Math.Min(SEND_DATA_LEN, File_size)
            ReDim File_one_Block(Send_No_Count)
            ' Block n starts at byte n × 128 of the file; File_one_Block has one spare element
            ' beyond Send_No_Count.
            Array.Copy(File_Byte, (Send_Data_Cnt * SEND_DATA_LEN), File_one_Block, 0, Send_No_Count)

            SendCommand_Byte(0) = SEND_HED_DATA

            SendCommand_Byte(1) = CByte(File_block_Block)
            ' The second header byte is the block number and the third its bitwise complement; for
            ' example, 1 and &HFE.
            SendCommand_Byte(2) = Not (SendCommand_Byte(1))

            ' Frame layout is bytes 0-2 header, 3-130 payload and 131 checksum. The array has 133
            ' elements, but only the first 132 are written.
            ReDim Send_One_Block(SEND_DATA_LEN + 4)
            Array.Copy(SendCommand_Byte, 0, Send_One_Block, 0, 3)

            '送信データのデータを格納する'
            '送信データの最後を0X1Aで埋める'

            If (SEND_DATA_LEN <> Send_No_Count) Then
                ' A short last block is copied into a padded buffer so that the checksum and the
                ' frame both cover a full 128 bytes, with &H1A after the file data.
                ReDim Send_CheckSum_Block(SEND_DATA_LEN)
                Array.Copy(File_one_Block, 0, Send_CheckSum_Block, 0, Send_No_Count)
                For Error_Cnt = Send_No_Count To SEND_DATA_LEN
                    Send_CheckSum_Block(Error_Cnt) = &H1A
                Next

                '送信データのチェックサム'
                Check_Block(0) = CByte("&H" & ComUsb_CheckSum(Send_CheckSum_Block, SEND_DATA_LEN))
                Array.Copy(Send_CheckSum_Block, 0, Send_One_Block, 3, SEND_DATA_LEN)
            Else
                Check_Block(0) = CByte("&H" & ComUsb_CheckSum(File_one_Block, Send_No_Count))
                Array.Copy(File_one_Block, 0, Send_One_Block, 3, Send_No_Count)

            End If
            ' Index 131 comes from 3 header bytes plus 128 payload bytes.
            Array.Copy(Check_Block, 0, Send_One_Block, 131, 1)

            SerialPort1.Write(Send_One_Block, 0, 132)

            'Response Get'
            For Error_Cnt = 0 To 3
                ' Each block must be answered with a reply starting &H6 within 4 polls about 1 ms
                ' apart; otherwise the whole transfer stops with the install error.
                System.Threading.Thread.Sleep(1)
                Receive_Len = SerialPort1.BytesToRead()
                ReDim Receive_Byte(Receive_Len - 1)
                RC_Result = SerialPort1.Read(Receive_Byte, 0, Receive_Len)
                If (False = (RC_Result = 0)) Then
                    If (&H6 = Receive_Byte(0)) Then
                        Exit For
                    End If
                End If
            Next
            'エラーチェック'
            If (Error_Cnt > 3) Then
                MsgBox(Msg_Tbl(5) & vbCrLf & vbCrLf & _
                       Msg_Tbl(6) & vbCrLf & vbCrLf & _
                       Msg_Tbl(7) & vbCrLf & _
                       Msg_Tbl(8), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ERROR")
                Exit Function
            End If

            Send_Data_Cnt = Send_Data_Cnt + 1
            ' Subtracting a full 128 even for a short block drives File_size to zero or below
            ' after the last block, which ends the loop.
            File_size = File_size - SEND_DATA_LEN
            'ブロック番号の最大が255だからブロック０にする'
            File_block_Block = IIf(File_block_Block >= &HFF, 0, (File_block_Block + 1))
        Loop

        'ProgressBarを動かすため'
        My.Application.DoEvents()

        '<ファイル送信終了コマンド(EOT)送信>'
        SendCommand_Byte(0) = &H4
        ' The single end byte is written twice, 100 ms apart, before the code waits for the ">>"
        ' prompt.
        SerialPort1.Write(SendCommand_Byte, 0, 1)
        '0.1s待ち'
        System.Threading.Thread.Sleep(100)
        'Response Get'
        SerialPort1.Write(SendCommand_Byte, 0, 1)
        '0.1s待ち'
        System.Threading.Thread.Sleep(100)

        ' This wait and the next two each allow up to 401 polls 200 ms apart, about 80 s, for
        ' ">>".
        If (False = ComUsb_Response(">>", 400, 200)) Then
            'エラーチェック'
            MsgBox(Msg_Tbl(5) & vbCrLf & vbCrLf & _
                   Msg_Tbl(6) & vbCrLf & vbCrLf & _
                   Msg_Tbl(7) & vbCrLf & _
                   Msg_Tbl(8), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ERROR")
            Exit Function
        End If

        '<プログラム一時総退避>'
        TextBox1.Text = Msg_Tbl(16)
        ' Each stage is started by sending a character and advanced only after the prompt comes
        ' back; the status box shows the stage text from Msg_Tbl.
        SerialPort1.Write("y")
        If (False = ComUsb_Response(">>", 400, 200)) Then
            'エラーチェック'
            MsgBox(Msg_Tbl(5) & vbCrLf & vbCrLf & _
                   Msg_Tbl(6) & vbCrLf & vbCrLf & _
                   Msg_Tbl(7) & vbCrLf & _
                   Msg_Tbl(8), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ERROR")
            Exit Function
        End If

        '<プログラムエリア消去>'
        'ファイルの書き込み処理を行っている'
        TextBox1.Text = Msg_Tbl(17)
        SerialPort1.Write("y")

        If (False = ComUsb_Response(">>", 400, 200)) Then
            'エラーチェック'
            MsgBox(Msg_Tbl(5) & vbCrLf & vbCrLf & _
                   Msg_Tbl(6) & vbCrLf & vbCrLf & _
                   Msg_Tbl(7) & vbCrLf & _
                   Msg_Tbl(8), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ERROR")
            Exit Function
        End If

        '<FLASH書き込み>'
        TextBox1.Text = Msg_Tbl(18)
        SerialPort1.Write("e")

        ' An empty TextBox3 means no version was read during connect, which is the boot-prompt
        ' case, so the boot prompt is awaited; otherwise the shell prompt is. Only 21 polls of 100
        ' ms are allowed here.
        Command_String = IIf(TextBox3.Text = "", "BOOT>>", "SHELL>>")
        If (False = ComUsb_Response(Command_String, 20, 100)) Then
            'エラーチェック'
            MsgBox(Msg_Tbl(9) & vbCrLf & vbCrLf & _
                    Msg_Tbl(10), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ERROR")
            Exit Function
        Else
            ' The bar is filled before the completion message, and the reset command with its
            ' carriage return is sent only after the user closes that message.
            BackgroundWorker1.ReportProgress(PROGRESS_MAX)
            My.Application.DoEvents()
            MsgBox(Msg_Tbl(4), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Information")
            'リセット'
            SerialPort1.Write("R")
            SerialPort1.Write("E")
            SerialPort1.Write("S")
            SerialPort1.Write("E")
            SerialPort1.Write("T")
            SerialPort1.Write(vbCr)
            WK_Result = True
        End If
        Return WK_Result

    End Function

    ''' <summary>
    ''' Reports the same wait-cursor busy flag the buttons test, so code holding this form can tell
    ''' whether a transfer is running.
    ''' </summary>
    Public Function Check_MousePointer() As Boolean
        Return Me.Cursor = Cursors.WaitCursor
    End Function

    ' Mono resets a hosted form's cursor on mouse leave; keep the wait cursor that marks a transfer.
    Public Overrides Sub ResetCursor()
    End Sub

    ''' <summary>
    ''' Lists Serial_Dir over FTP with a 10 s timeout and adds each name containing ".bin" to the
    ''' grid, one row per name. The first empty entry ends the listing, and any failure shows the
    ''' download error, keeping whatever rows were already added.
    ''' </summary>
    Public Sub com_File_Name_Set()
        Dim Res_Cnt As Integer
        Dim Res_Str() As String
        Dim Res_string As String = ""
        Dim request As System.Net.WebRequest
        Dim temp_str As String

        request = WebRequest.Create(Serial_Dir)
        request.Credentials = New NetworkCredential(NET_ID, NET_PASS)

        Try
            request.Method = WebRequestMethods.Ftp.ListDirectory
            request.Timeout = 10000

            Using response As System.Net.WebResponse = request.GetResponse()
                Using reader As New IO.StreamReader(response.GetResponseStream())
                    Res_string = reader.ReadToEnd()
                End Using
            End Using
            ' Entries are split on CR LF; the trailing empty piece after the last line is what
            ' normally ends the loop.
            Res_Str = Split(Res_string, vbCrLf)

            For Each temp_str In Res_Str
                If (Len(temp_str) = 0) Then
                    Exit Sub
                End If
                If (temp_str.Contains(".bin")) Then
                    Res_Cnt = DataGridView1.Rows.Add
                    DataGridView1(0, Res_Cnt).Value = temp_str
                End If
            Next temp_str

        Catch ex As Exception
            MsgBox(Msg_Tbl(3), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "ERROR")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first entry in NET_GET_DIR whose name contains ".exe". It returns "" when there
    ''' is none, when an empty entry comes first, or when the listing fails (after showing the
    ''' download error).
    ''' </summary>
    Private Function com_Up_Ver_Get() As String
        Dim Res_string As String = ""
        Dim request As System.Net.WebRequest
        Dim Res_Str() As String
        Dim temp_str As String

        request = WebRequest.Create(NET_GET_DIR)
        ' Assigning to the function name sets the value returned when the function exits,
        ' including after the Catch.
        com_Up_Ver_Get = ""


        request.Credentials = New NetworkCredential(NET_ID, NET_PASS)

        Try
            request.Method = WebRequestMethods.Ftp.ListDirectory
            request.Timeout = 10000

            Using response As System.Net.WebResponse = request.GetResponse()
                Using reader As New IO.StreamReader(response.GetResponseStream())
                    Res_string = reader.ReadToEnd()
                End Using
            End Using
            Res_Str = Split(Res_string, vbCrLf)

            For Each temp_str In Res_Str
                If (Len(temp_str) = 0) Then
                    Exit For
                End If
                If (temp_str.Contains(".exe")) Then
                    com_Up_Ver_Get = temp_str
                    Exit For
                End If
            Next temp_str

        Catch ex As Exception
            MsgBox(Msg_Tbl(3), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "ERROR")
        End Try

    End Function


    ''' <summary>
    ''' Downloads MfileName to the local path SfileName with the FTP login. It returns False on any
    ''' exception instead of throwing, and callers decide which message to show.
    ''' </summary>
    Public Function com_File_Copy(ByVal MfileName As String, ByVal SfileName As String) As Boolean
        Dim WK_Result As Boolean = True

        Try
            '<選択ファイルパスのContorolファイルのコピー>'
            Dim wc As New System.Net.WebClient()
            wc.Credentials = New System.Net.NetworkCredential(NET_ID, NET_PASS)
            wc.DownloadFile(MfileName, SfileName)
        Catch ex As Exception
            WK_Result = False
        End Try

        Return WK_Result
    End Function

    Public Sub com_Port_set(ByVal portStr As String)
        ' The next com_Port_Init probes this port first instead of scanning.
        Port_CNo = portStr

    End Sub

    ''' <summary>
    ''' Returns -1 without a scan when the stored port still shows the shell prompt. Otherwise it
    ''' forgets that port, scans with ComUsb_Port and returns its result (1 for a boot prompt, -1
    ''' for a shell prompt), or 0 after telling the user to reconnect.
    ''' </summary>
    Public Function com_Port_Init() As Integer
        Dim Result As Integer
        Dim Return_Res As Integer = -1

        Result = 0
        ' An unset Port_CNo is Nothing, which Visual Basic compares equal to "", so the first call
        ' goes straight to the scan.
        If (Port_CNo = "") Then
        Else
            If (com_Port_Check() = True) Then
                Result = Return_Res
                Return Result
            Else
                Port_CNo = ""
                SerialPort1.Close()
            End If
        End If

        ' When FsiGetVideoStatus returns 1, key &H22 is sent and the code waits 500 ms before
        ' scanning.
        Return_Res = FsiGetVideoStatus()
        If (Return_Res = 1) Then
            FsiSetKey(&H22) ' F11 
            System.Threading.Thread.Sleep(500)
        End If

        Return_Res = ComUsb_Port()
        If (Return_Res = 0) Then

            MsgBox(Msg_Tbl(1) + vbCrLf + Msg_Tbl(2), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Information")

        Else
            Result = Return_Res

        End If

        Return Result

    End Function

    ''' <summary>
    ''' Probes Port_CNo with one carriage return and returns True only if "SHELL&gt;&gt;" arrives
    ''' within 500 ms, so a boot prompt does not count. If the port opened, it is left open either
    ''' way.
    ''' </summary>
    Public Function com_Port_Check() As Boolean
        Dim Result As Boolean = False
        Dim RC_Result As Integer
        Dim Response_String As String
        Dim Receive_Byte() As Char

        ReDim Receive_Byte(100)

        If (SerialPort1.IsOpen = False) Then
            ' A port's name can only be changed while it is closed, so an open port is reused as
            ' is.
            SerialPort1.PortName = Port_CNo
        End If

        '<USBポートオープン>'
        If (ComUsb_Port_Open() = False) Then
            Exit Function
        End If

        'Response Get'
        SerialPort1.Write(vbCr)
        System.Threading.Thread.Sleep(500)
        RC_Result = SerialPort1.Read(Receive_Byte, 0, SerialPort1.BytesToRead)

        Response_String = New String(Receive_Byte)
        RC_Result = Response_String.IndexOf("SHELL>>")
        If (0 <= RC_Result) Then
            Result = True
        End If

        Return Result
    End Function
    Public Sub com_Port_Close()
        If (Ver_Flag = True) Then
            SerialPort1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Queries the already open port with "VG" for version and model, and with "PC R BAC CON 000
    ''' 006" for a number. Results go to TextBox3, Type_Name and Serial_Name. Returns False, leaving
    ''' them unchanged, when either reply has too few space-separated fields.
    ''' </summary>
    Public Function com_Ver_Get() As Boolean
        Dim Result As Boolean = False
        Dim Receive_Byte() As Char
        Dim Response_String As String

        Dim ver_arry() As String
        Dim ver_arry2() As String

        Dim Prog_no As Integer


        '<バージョンレスポンスを取得します。>'
        ReDim Receive_Byte(100)

        ' The reply to this first command is read and discarded. Each step waits a fixed 100 ms
        ' and reads whatever has arrived.
        SerialPort1.Write(vbCr)
        SerialPort1.Write("c")
        SerialPort1.Write("r")
        SerialPort1.Write(vbCr)
        System.Threading.Thread.Sleep(100)
        SerialPort1.Read(Receive_Byte, 0, SerialPort1.BytesToRead)


        SerialPort1.Write("V")
        SerialPort1.Write("G")
        SerialPort1.Write(vbCr)
        System.Threading.Thread.Sleep(100)
        SerialPort1.Read(Receive_Byte, 0, SerialPort1.BytesToRead)

        Response_String = New String(Receive_Byte)

        ' When a prompt follows the reply, only the text before the first ">" is split. Its second
        ' field becomes the version and its third the model.
        If (Response_String.Contains(">>")) Then

            ver_arry2 = Split(Response_String, ">")

            ver_arry = Split(ver_arry2(0), " ")

        Else
            ver_arry = Split(Response_String, " ")
        End If


        SerialPort1.Write("P")
        SerialPort1.Write("C")
        SerialPort1.Write(" ")
        SerialPort1.Write("R")
        SerialPort1.Write(" ")
        SerialPort1.Write("B")
        SerialPort1.Write("A")
        SerialPort1.Write("C")
        SerialPort1.Write(" ")
        SerialPort1.Write("C")
        SerialPort1.Write("O")
        SerialPort1.Write("N")
        SerialPort1.Write(" ")
        SerialPort1.Write("0")
        SerialPort1.Write("0")
        SerialPort1.Write("0")
        SerialPort1.Write(" ")
        SerialPort1.Write("0")
        SerialPort1.Write("0")
        SerialPort1.Write("6")
        SerialPort1.Write(vbCr)

        System.Threading.Thread.Sleep(100)

        SerialPort1.Read(Receive_Byte, 0, SerialPort1.BytesToRead)
        Response_String = New String(Receive_Byte)


        ' The seventh space-separated field of this reply is the number used for Serial_Name.
        ver_arry2 = Split(Response_String, " ")



        SerialPort1.Write("C")
        SerialPort1.Write("R")
        SerialPort1.Write(vbCr)

        System.Threading.Thread.Sleep(100)
        SerialPort1.Read(Receive_Byte, 0, SerialPort1.BytesToRead)


        If ((UBound(ver_arry) >= 2) AndAlso (UBound(ver_arry2) >= 6)) Then
            TextBox3.Text = ver_arry(1)

            Type_Name = Trim(ver_arry(2))

            ' Negative values are read as a 16-bit unsigned number, and the result is cut to its
            ' last five digits. For example, "-1" gives 65535 and then "65535", and "42" gives
            ' "0000042" and then "00042".
            Prog_no = Int32.Parse(ver_arry2(6))
            If (Prog_no < 0) Then
                Prog_no = Prog_no + 65536
            End If
            Serial_Name = Microsoft.VisualBasic.Right("00000" & Prog_no, 5)
            Result = True
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Same connect, password and warning steps as Button2, except that an S178LDF model never sets
    ''' Ver_Flag. A local .bin is then chosen and placed in both the grid and TextBox2.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim File_Result As Integer

        Dim File_Dialog As System.Windows.Forms.OpenFileDialog

        '演算中のためのリターン'
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If

        ProgressBar.Value = 0

        DataGridView1.Rows.Clear()
        TextBox2.Text = ""
        TextBox3.Text = ""

        '<ポート接続>'
        File_Result = com_Port_Init()
        If (File_Result = 0) Then
            Exit Sub
        ElseIf (File_Result = 1) Then
            Ver_Flag = True
        Else
            '<コマンドを送る>'
            File_Result = com_Ver_Get()
            If (File_Result = False) Then
                Exit Sub
            End If

            If (TextBox3.Text.Contains("A01")) Or _
               (TextBox3.Text.Contains("A02")) Or _
               (TextBox3.Text.Contains("A03")) Then
                '補正の場合で解決'
                If Not (Type_Name.Contains("S178LDF")) Then
                    Ver_Flag = True
                End If
            Else
                SerialPort1.Close()
            End If

            '<パスワード設定画面>'
            If (Dialog_Password.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            Else
                If Not (Dialog_Password.TextBox1.Text.Contains(Serial_Name)) Then
                    MsgBox(Msg_Tbl(14), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "ERROR")
                    Exit Sub
                End If
            End If
        End If

        If (MsgBox(Msg_Tbl(0), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Information") = MsgBoxResult.No) Then
            Exit Sub
        End If

        'ファイルリストから指定の作成'
        '<ファイルの選択、利用。カレントから＞'
        File_Dialog = New System.Windows.Forms.OpenFileDialog

        File_Dialog.InitialDirectory = "c:\"
        File_Dialog.Filter = "bin File|*.bin"

        If (File_Dialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            '<選択された場合>'
            File_Result = DataGridView1.Rows.Add
            DataGridView1(0, File_Result).Value = File_Dialog.FileName
            ' A non-empty TextBox2 makes Button1 send this local file instead of downloading from
            ' the server.
            TextBox2.Text = File_Dialog.FileName
        End If

    End Sub
#End Region
End Class
