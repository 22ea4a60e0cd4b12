' Shows live video from a fusion splicer in a form, captures still frames into a grid of picture
' boxes, and sends keys and text to the splicer through native FSILib calls. Com_Picture_init
' first looks for the splicer's shell on a serial port found through WMI. When it finds it,
' AddFilter, RenderPin and SetVideoWindow build the DirectShow graph in FM and draw it into
' Pic_View. Button_G1's back colour holds the run state, and the start/stop, resize, snapshot and
' mouse code all test it. A worker thread started on load calls Sio_Port_Chk about once a second,
' which keeps Port_Live_Sec up to date. A cell counts as holding a capture when its Tag is set.
Imports System.IO.Ports
Imports System.Threading
Imports System.Data.OleDB
Imports System.Management
Imports System.Object
Imports System.Text
Imports System.Runtime.InteropServices

Public Class Form_Monitor
    Private Const DeviceName As String = "FusionSplicers Image Filter"
    Private Const CapturePinName As String = "Output"

    ''' <summary>
    ''' Port number of the splicer's shell. It is set by ComUsb_Port or Com_PCheck_Set and read by
    ''' Com_PCheck_Get. While it is "-1", DoWork skips the per-second port check.
    ''' </summary>
    Private Port_CNo As String              'PortNo string Variable
    ''' <summary>
    ''' Port name where ComUsb_Port last found the shell. Sio_Port_Chk probes this port, and
    ''' Com_PCheck_Set with flag 0 restores Port_CNo from it.
    ''' </summary>
    Private kpSIOP As String = ""
    '
    Private Second As Integer = 0             'タイマーに使われます
    Private TimerThread As Thread
    ''' <summary>
    ''' Port_Live_Sec counts down the seconds since the stored port was last listed, starting from 3.
    ''' </summary>
    Private Port_Live_Sec As Integer = 0
    ''' <summary>
    ''' Set to 1 once ComUsb_Port has found the splicer. While it is still 0, Button_G1 retries
    ''' Com_Picture_init before starting the video.
    ''' </summary>
    Private Comp As Integer = 0

    Private Toolstrip1 As New ToolStrip
    Private WithEvents ToolstripButton1 As New ToolStripButton

    Private SplitContainer1 As New SplitContainer

    ''' <summary>
    ''' Video window view of FM, obtained by assigning FM to it. Through it the rendered video is
    ''' parented to and sized within Pic_View.
    ''' </summary>
    Private VW As QuartzTypeLib.IVideoWindow        'ビデオウィンドウインターフェイス
    Private Video_s As Integer = 0

    ''' <summary>
    ''' Point.Empty means no drag is pending. Pic_MouseDown sets the press point, and a drag or a
    ''' mouse-up clears it again.
    ''' </summary>
    Private mouseDownPoint As Point = Point.Empty
    ''' <summary>
    ''' Indexed by position: 0 and 1 are the Start/Stop button captions, 2 is the save error, 3 and
    ''' 4 form the connect-failure message, 5 is the caution shown after connecting, and 7 is
    ''' Button_G2's caption.
    ''' </summary>
    Private Msg_Tbl() As String = {"Stop", "Start", "Failed to save.", _
                                    "PC Tool could not connect to Fusion Splicer. ", _
                                   "Please reconnect a USB cable 5 seconds later after pull out it.", _
                                 "CAUTION: LCD screen of fusion splicer turns off while PC screen is activated.", _
                                 "Return", "Maximize"}
    ''' <summary>
    ''' The picture box last pressed. The Save, Copy, Cut and Clear menu items act on it.
    ''' </summary>
    Private mObject As Object

    ''' <summary>
    ''' A single filter graph, created with the form and used for the rest of its life. Every graph,
    ''' video and snapshot call goes through it.
    ''' </summary>
    Private FM As New QuartzTypeLib.FilgraphManager
    Declare Function FsiSetKey Lib "FSILib" (ByVal keycode As UInt32) As Integer
    Declare Function FsiSetPara Lib "FSILib" (ByRef buff As Byte, ByVal addr As UInt32, ByVal size As UInt32) As Integer
    Declare Function FsiGetVideoStatus Lib "FSILib" () As Integer
    Declare Function FsiGetPara Lib "FSILib" (ByRef buff As Byte, ByVal addr As UInt32, ByVal size As UInt32) As Integer

    ''' <summary>
    ''' MouseDown is wired here in code for the same picture boxes whose MouseMove and MouseUp are
    ''' bound with Handles clauses. All of them share one handler each.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        AddHandler PictureBox1.MouseDown, AddressOf Pic_MouseDown
        AddHandler PictureBox2.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_4.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_24.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_5.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_23.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_6.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_7.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_21.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_8.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_20.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_9.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_19.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_10.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_18.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_11.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_17.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_12.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_16.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_13.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_15.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_14.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_22.MouseDown, AddressOf Pic_MouseDown
        AddHandler Pic_Stop_1.MouseDown, AddressOf Pic_MouseDown
    End Sub

    '//----------------------------------------------------------------------
    '//［From Machine Monitor］
    '//----------------------------------------------------------------------

    Private Sub Form_Monitor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Trace output is echoed to the console as well.
        System.Diagnostics.Trace.Listeners.Add(New System.Diagnostics.TextWriterTraceListener(Console.Out))

        ' These colours are the initial state that other methods test. LightSkyBlue on Button_G1
        ' means the video is stopped, and a hidden Button_G3 means the normal, non-enlarged
        ' layout.
        Button_G1.BackColor = Color.LightSkyBlue         'Start Button
        Button_G2.BackColor = Color.Aquamarine           'Hide Button
        Button_G3.Visible = False

        Me.KeyPreview = True                             'キーイベントのリスニング準備

        ' Connects to the splicer on load. If that fails, Button_G1 tries again later because Comp
        ' stays 0.
        Call Com_Picture_init()

    End Sub
    Private Sub Form_Monitor_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' DoWork loops forever on a foreground thread, so without this abort the process would
        ' keep running after the form closes. The wait that follows lasts Port_Live_Sec seconds, at most 3.
        TimerThread.Abort()
        If 0 < Port_Live_Sec Then Thread.Sleep(Port_Live_Sec * 1000)
        ' The native key call is made after the worker thread is stopped and before the graph is
        ' stopped.
        FsiSetKey(34)

        'Directshow
        FM.Stop()
    End Sub
    Private Sub Form_Monitor_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
        End If
    End Sub
    ''' <summary>
    ''' Sends the trimmed text box contents to the splicer as UTF-8 bytes at parameter address 9000.
    ''' Len counts characters, but the size passed is the byte count. For example, "ab" gives 2 and
    ''' 2, while "é" gives Len 1 and 2 bytes.
    ''' </summary>
    Private Sub Button_Send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Send.Click
        Dim key As String = ""
        Dim leng As Integer

        TextBox1.Text = Trim(TextBox1.Text)
        key = TextBox1.Text
        leng = Len(TextBox1.Text)
        Dim bKey() As Byte = System.Text.Encoding.GetEncoding(65001).GetBytes(key)
        ' Empty text is skipped, which also keeps bKey(0) from indexing an empty array. The size
        ' passed is the UTF-8 byte count.
        If leng <> 0 Then FsiSetPara(bKey(0), 9000, bKey.Length)

    End Sub
    ''' <summary>
    ''' Toggles between running and stopped, using Button_G1's back colour as the state. Starting
    ''' needs the splicer to be found. Stopping also returns an enlarged view to its 320 by 240
    ''' place before the graph stops.
    ''' </summary>
    Private Sub Button_G1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_G1.Click
        If Button_G1.BackColor = Color.LightSkyBlue Then
            If Comp = 0 Then
                ' False means the splicer was not found.
                If Com_Picture_init() = False Then Exit Sub
            End If
            Button_G1.BackColor = Color.NavajoWhite                      'Pause Button
            Button_G1.Text = Msg_Tbl(0)
            FM.Run()
            ' After Run, the video window is sized to the current Pic_View.
            VW.SetWindowPosition(0, 0, Pic_View.Width, Pic_View.Height)
        Else
            Button_G1.BackColor = Color.LightSkyBlue               'Start Button
            Button_G1.Text = Msg_Tbl(1)

            ' When Button_G2 is pink, its colour and caption are reset, and Pic_View goes back to
            ' 320 by 240 at (14,20) before stopping.
            If Button_G2.BackColor = Color.Pink Then
                VW = FM                                    'ビンドウを表示する
                VW.WindowStyle = &H6000000
                Button_G2.BackColor = Color.Aquamarine
                Button_G2.Text = Msg_Tbl(7)
                Pic_View.Left = 14
                Pic_View.Top = 20
                Pic_View.Width = 320
                Pic_View.Height = 240
                VW.SetWindowPosition(0, 0, Pic_View.Width, Pic_View.Height)
            End If

            FM.Stop()
            ' A zero-sized window hides the last frame while the graph is stopped.
            VW.SetWindowPosition(0, 0, 0, 0)

        End If
    End Sub
    ''' <summary>
    ''' Enlarges the video. The action only runs while the graph is running (NavajoWhite): it hides
    ''' both button panels and the capture grid and shows Button_G3. Form_Monitor_Resize then takes
    ''' the wider branch. Any exception is swallowed.
    ''' </summary>
    Private Sub Button_G2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_G2.Click
        Try
            VW = FM                                    'ビンドウを表示する
            VW.WindowStyle = &H6000000

            If Button_G1.BackColor = Color.NavajoWhite Then
                Panel_H1.Visible = False                            '各ボタンを消す
                Panel_H2.Visible = False
                TableLayoutPanel2.Visible = False
                Button_G3.Visible = True
                Form_Monitor_Resize(sender, e)
            End If

        Catch ex As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Undoes Button_G2: the panels and grid come back, Button_G3 hides, and Resize goes back to
    ''' the narrower width.
    ''' </summary>
    Private Sub Button_G3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_G3.Click
        Panel_H1.Visible = True                             '各ボタンを表示する
        Panel_H2.Visible = True
        TableLayoutPanel2.Visible = True

        Button_G3.Visible = False
        Form_Monitor_Resize(sender, e)

    End Sub
    ''' <summary>
    ''' Each of the nine buttons sends its Tag to the splicer as a key code. The Tag is converted
    ''' implicitly from Object to UInt32.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click _
        , Button2.Click, Button3.Click _
        , Button4.Click, Button5.Click _
        , Button6.Click, Button7.Click _
        , Button8.Click, Button9.Click
        Dim btn As Button
        btn = sender
        FsiSetKey(btn.Tag)

    End Sub

    '//----------------------------------------------------------------------
    '//［処理］フィルタの追加
    '//［引数］FilterName　:フィルタ名
    '//［返値］なし
    '//----------------------------------------------------------------------
    Private Sub AddFilter(Graph As QuartzTypeLib.FilgraphManager, FilterName As String)
        Dim RegFilterInfos As Object = Nothing
        Dim FilterInfo As QuartzTypeLib.IFilterInfo = Nothing
        Dim RegFilterInfo As QuartzTypeLib.IRegFilterInfo
        Try
            RegFilterInfos = CType(Graph, QuartzTypeLib.IMediaControl).RegFilterCollection

            For Each RegFilterInfo In RegFilterInfos
                If RegFilterInfo.Name = FilterName Then
                    RegFilterInfo.Filter(FilterInfo)
                    Exit For
                End If
            Next
        Finally
            ' The COM objects are released in Finally, so they are freed even when enumeration or
            ' adding throws.
            If Not FilterInfo Is Nothing Then Marshal.ReleaseComObject(FilterInfo)
            If Not RegFilterInfos Is Nothing Then Marshal.ReleaseComObject(RegFilterInfos)
        End Try
    End Sub

    '//----------------------------------------------------------------------
    '//［処理］ストリームの描画（ファイルオープン、ピンの接続）
    '//［引数］FilterName :フィルタ名
    '//　　　　PinName    :ピン名
    '//［返値］なし
    '//----------------------------------------------------------------------
    Private Sub RenderPin(Graph As QuartzTypeLib.FilgraphManager, FilterName As String, PinName As String)
        Dim FilterCollection As Object = Nothing
        Dim PinCollection As Object = Nothing
        Try
            FilterCollection = CType(Graph, QuartzTypeLib.IMediaControl).FilterCollection
            For Each FilterInfo As QuartzTypeLib.IFilterInfo In FilterCollection
                If FilterInfo.Name = FilterName Then
                    PinCollection = FilterInfo.Pins
                    For Each PinInfo As QuartzTypeLib.IPinInfo In PinCollection
                        If PinInfo.Name = PinName Then
                            PinInfo.Render()
                            Exit For
                        End If
                    Next
                    ' Only the first filter with a matching name is searched for the pin.
                    Exit For
                End If
            Next
        Finally
            If Not FilterCollection Is Nothing Then Marshal.ReleaseComObject(FilterCollection)
            If Not PinCollection Is Nothing Then Marshal.ReleaseComObject(PinCollection)
        End Try
    End Sub
    '//----------------------------------------------------------------------
    '//［処理］ビデオ出力用ウィンドウの設定
    '//［引数］Graph      :フィルタグラフマネージャ
    '//　　　　Control    :ビデオレンダラの描画領域
    '//［返値］なし
    '//----------------------------------------------------------------------
    Private Sub SetVideoWindow(Graph As QuartzTypeLib.FilgraphManager, PictureBox As PictureBox)
        Try
            VW = Graph
            VW.WindowStyle = &H6000000
            VW.SetWindowPosition(0, 0, Pic_View.Width, Pic_View.Height)
            VW.Owner = PictureBox.Handle
        Catch ex As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Copies the current video frame into the picture box passed as sender, scaled to Pic_View's
    ''' size. GetCurrentImage is called twice: first with a null pointer to learn the size, then
    ''' into an unmanaged buffer of that size. The graph is paused only around those two calls.
    ''' </summary>
    Private Sub Gcom_Snap(ByVal sender As System.Object)

        If FM Is Nothing Then Exit Sub
        ' Nothing is captured while the video is stopped.
        If Button_G1.BackColor = Color.LightSkyBlue Then Exit Sub

        Dim currentFrame_Img As Bitmap
        Dim BuffSize As Integer
        Dim basic2 As QuartzTypeLib.IBasicVideo2 = FM
        Dim basicdotnet2 As IBasicVideo2dotNET = FM

        CType(FM, QuartzTypeLib.IMediaControl).Pause()
        basicdotnet2.GetCurrentImage(BuffSize, IntPtr.Zero)

        Dim Buffer As IntPtr = Marshal.AllocHGlobal(BuffSize)
        basicdotnet2.GetCurrentImage(BuffSize, Buffer)
        CType(FM, QuartzTypeLib.IMediaControl).Run()

        ' The frame rows are stored bottom-up, so the bitmap starts at the last row and uses a
        ' negative stride to read upward. For a 320-pixel width, the stride is -1280 and scan0 is
        ' Buffer + BuffSize - 1280.
        currentFrame_Img = New Bitmap(basic2.SourceWidth, basic2.SourceHeight, -4 * basic2.SourceWidth, Imaging.PixelFormat.Format32bppRgb, Buffer + (BuffSize - 4 * basic2.SourceWidth))

        Dim old_Img As Image = sender.Image
        ' The new Bitmap copies the pixels at Pic_View's size. The wrapper over the unmanaged
        ' buffer can then be disposed and the buffer freed below.
        sender.Image = New Bitmap(currentFrame_Img, Pic_View.Size)
        currentFrame_Img.Dispose()
        ' The previous capture in this cell is disposed only after the new image has been
        ' assigned.
        If old_Img IsNot Nothing Then old_Img.Dispose()

        Marshal.FreeHGlobal(Buffer)

    End Sub

    '//----------------------------------------------------------------------
    '//［処理］PopupMenu_Save_Click
    '//　　　　②-1.Save As...メニュー処理
    '//----------------------------------------------------------------------
    Private Sub PopupMenu_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        ' The suggested file name is the cell's timestamp Tag from Pic_MouseUp plus ".png".
        SaveFileDialog.FileName = mObject.Tag + ".png"

        If SaveFileDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Try
            mObject.Image.Save(SaveFileDialog.FileName, System.Drawing.Imaging.ImageFormat.Png)
        Catch ex As Exception
            ' Save errors are reported with the exception text and not rethrown.
            MsgBox(Msg_Tbl(2) & vbCrLf & "(" & ex.Message & ")", vbExclamation, "ERROR")
        End Try
    End Sub

    '//----------------------------------------------------------------------
    '//［処理］PopupMenu_Copy_Click
    '//　　　　②-2.Copyメニュー処理
    '//----------------------------------------------------------------------
    Private Sub PopupMenu_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' A clone: Mono's clipboard keeps the image itself, which Gcom_PicBox_Delete disposes.
        System.Windows.Forms.Clipboard.SetImage(mObject.Image.Clone())
    End Sub

    '//----------------------------------------------------------------------
    '//［処理］PopupMenu_Cut_Click
    '//　　　　②-3.Cutメニュー処理
    '//----------------------------------------------------------------------
    Private Sub PopupMenu_Cut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

        ' The image is cloned before the cell is cleared, because Gcom_PicBox_Delete disposes the
        ' original.
        System.Windows.Forms.Clipboard.SetImage(mObject.Image.Clone())
        Gcom_PicBox_Delete(mObject)

    End Sub
    Private Sub PopupMenu_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Gcom_PicBox_Delete(mObject)

    End Sub

    '//----------------------------------------------------------------------
    '//［処理］PopupMenu_All_Clear_Click
    '//　　　　②-5.ALL_Clearメニュー処理
    '//----------------------------------------------------------------------
    Private Sub PopupMenu_All_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        ' Clears every picture box in the capture grid whose Tag shows it holds a capture.
        ' Controls of other types and empty cells are skipped.
        For Each ctrl As Control In TableLayoutPanel2.Controls

            If ctrl.GetType Is GetType(PictureBox) Then
                If ctrl.Tag <> Nothing Then             'データがあるか？
                    Gcom_PicBox_Delete(ctrl)

                End If
            End If
        Next

    End Sub
    '//----------------------------------------------------------------------
    '//［処理］②Picture_Box　Delete 処理
    '//［引数］sender　：Picture_Box　Name
    '//【戻り値】なし
    '//----------------------------------------------------------------------
    Public Sub Gcom_PicBox_Delete(ByVal sender As System.Object)
        sender.Tag = Nothing
        sender.Image.Dispose()
        sender.Image = Nothing
        sender.ContextMenuStrip = Nothing

    End Sub

    '//----------------------------------------------------------------------
    '//【処理】COMポートマネージャーの保持ポート番号の書き込み
    '//【引数】check_flg (0:INIデータ, 1:COMデータ)
    '//　　　　set_data :書き込み設定データ
    '//【戻り値】なし
    '//----------------------------------------------------------------------
    Public Sub Com_PCheck_Set(ByVal check_flg As Integer, ByVal set_data As String)

        ' Flag 0 restores the port found by ComUsb_Port. Any other flag stores set_data as given.
        If check_flg = 0 Then
            Port_CNo = kpSIOP
        Else
            Port_CNo = set_data
        End If

    End Sub
    '//----------------------------------------------------------------------
    '//【処理】COMポートマネージャーの保持ポート番号の読み込み
    '//【引数】なし
    '//【戻り値】Port_CNo：ポート番号
    '//----------------------------------------------------------------------
    Public Function Com_PCheck_Get() As String
        Com_PCheck_Get = Port_CNo

    End Function
    ''' <summary>
    ''' Returns True only when ComUsb_Port found the splicer's shell, and only then builds the graph
    ''' and attaches the video to Pic_View. The failure message asks the user to reconnect the
    ''' cable. On success, the caution text also goes to Form_Main's status label.
    ''' </summary>
    Private Function Com_Picture_init() As Boolean
        Dim ret As Boolean = False
        If ComUsb_Port() = False Then

            MsgBox(Msg_Tbl(3) + vbCrLf + Msg_Tbl(4), vbOKOnly & vbExclamation, "Information")
        Else

            AddFilter(FM, DeviceName)
            RenderPin(FM, DeviceName, CapturePinName)
            SetVideoWindow(FM, Pic_View)

            ret = True
            Form_Main.ToolLabel1.Text = Msg_Tbl(5)
            MsgBox(Msg_Tbl(5), vbOKOnly & vbInformation, "Information")

        End If
        Return ret
    End Function
    ''' <summary>
    ''' Reopens SerialPort1 with whatever PortName is set. It closes the port first if already open
    ''' and returns False, not throwing, when the open fails.
    ''' </summary>
    Private Function ComUsb_Port_Open() As Boolean


        Dim ret As Boolean = False
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If
        Try
            SerialPort1.Open()
            ret = True

        Catch ex As Exception

        End Try
        Return ret

    End Function
    ''' <summary>
    ''' Finds the splicer by listing Win32_SerialPort over WMI and probing each port whose Caption
    ''' contains the marker text. It sends a carriage return, waits 500 ms, and looks for the
    ''' SHELL&gt;&gt; prompt in the reply. On success it records the port and closes it. Any
    ''' exception closes the port and leaves the result False.
    ''' </summary>
    Private Function ComUsb_Port() As Boolean
        Dim rtnchk As Integer

        'Windowsサービスをset.
        Dim mos As New System.Management.ManagementClass("Win32_SerialPort")
        ComUsb_Port = False

        Try
            For Each objmos As System.Management.ManagementObject In mos.GetInstances()

                If objmos.GetPropertyValue("Caption").ToString.Contains("PRINENO") Then

                    SerialPort1.PortName = objmos.GetPropertyValue("DeviceID").ToString
                    If ComUsb_Port_Open() = False Then
                        Continue For
                    End If

                    SerialPort1.Write(vbCr)
                    Thread.Sleep(500)
                    ' VB array bounds are inclusive, so this buffer holds at least 81 characters.
                    ' The read below never asks for more than the buffer holds.
                    Dim rbuffer(Math.Max(80, SerialPort1.BytesToRead)) As Char
                    SerialPort1.Read(rbuffer, 0, Math.Min(SerialPort1.BytesToRead, rbuffer.Length))

                    Dim st As String = New String(rbuffer)
                    rtnchk = st.IndexOf("SHELL>>")
                    If rtnchk < 0 Then
                        ' When no prompt came back but the reply contains the marker text, a fixed
                        ' character sequence is sent, followed by two returns 500 ms apart. The
                        ' reply is then checked again.
                        If st.Contains("SE") Then                        ' login
                            SerialPort1.Write("C")
                            SerialPort1.Write("R")
                            SerialPort1.Write(vbCr)
                            Thread.Sleep(500)
                            SerialPort1.Write(vbCr)
                            Thread.Sleep(500)
                            SerialPort1.Read(rbuffer, 0, Math.Min(SerialPort1.BytesToRead, rbuffer.Length))
                            st = New String(rbuffer)
                            rtnchk = st.IndexOf("SHELL>>")
                        End If
                    End If

                    If 0 <= rtnchk Then

                        ' Both port fields are updated here, so that Com_PCheck_Set with flag 0
                        ' and Sio_Port_Chk use this port.
                        kpSIOP = SerialPort1.PortName
                        Port_CNo = kpSIOP
                        Comp = 1
                        SerialPort1.Close()
                        ComUsb_Port = True
                        Exit For
                    Else
                        SerialPort1.Close()
                    End If
                End If
            Next
        Catch

            'エラー発生時
            SerialPort1.Close()            ' Port Close

        End Try
    End Function
    ''' <summary>
    ''' Runs about once a second on the worker thread. It looks for the stored port among the
    ''' current port names; if found, it opens it, sends a fixed command and drains the reply
    ''' without waiting. It uses SerialPort1 from that thread, the same object ComUsb_Port uses on
    ''' the UI thread.
    ''' </summary>
    Private Function Sio_Port_Chk() As Boolean
        Dim ComNo As String
        Sio_Port_Chk = False

        For Each ComNo In My.Computer.Ports.SerialPortNames
            If String.Compare(kpSIOP, ComNo) = 0 Then
                SerialPort1.PortName = kpSIOP
                If ComUsb_Port_Open() = False Then
                    Continue For
                End If
                SerialPort1.Write("C")
                SerialPort1.Write("H")
                SerialPort1.Write("V")
                SerialPort1.Write("U")
                SerialPort1.Write("C")
                SerialPort1.Write(vbCr)
                Dim rbuffer(50) As Char
                SerialPort1.Read(rbuffer, 0, SerialPort1.BytesToRead)
                SerialPort1.Close()
                Port_Live_Sec = 4
            End If
        Next
        ' Each pass that finds the stored port sets Port_Live_Sec to 4 and drops it at once to 3. Once the
        ' port is gone, it falls by one per pass and reaches 0 after three seconds.
        If 0 < Port_Live_Sec Then Port_Live_Sec = Port_Live_Sec - 1

        ' Called on every pass, whether the port was found or not. Its result is not used.
        FsiGetVideoStatus()

    End Function
    ''' <summary>
    ''' A second Load handler, which starts the worker thread.
    ''' </summary>
    Private Sub ForStopwatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TimerThread = New Thread(AddressOf DoWork)
        TimerThread.Start()
    End Sub
    ''' <summary>
    ''' Polls every 10 ms and runs Sio_Port_Chk when the wall-clock second changes. For example, at
    ''' hh:mm:07.003 with Second holding 6, it checks once and sets Second to 7, then waits until
    ''' the clock shows 8. Exceptions are swallowed so that the loop keeps running.
    ''' </summary>
    Private Sub DoWork()
        Do While (True)
            Thread.Sleep(10)
            Try
                If Second <> DateTime.Now.Second Then
                    If Port_CNo <> "-1" Then
                        Call Sio_Port_Chk()
                    End If
                    Second = DateTime.Now.Second
                End If
            Catch
            End Try
        Loop

    End Sub
    ''' <summary>
    ''' Keeps Pic_View at 4:3. The width is the form width minus 20 when enlarged, or minus 491
    ''' otherwise, and the height is capped at the form height minus 72. For a 1000 by 600 form:
    ''' normal gives 509 by 382; enlarged gives 980 by 735, which is capped to 528 with the width
    ''' recomputed to 704.
    ''' </summary>
    Private Sub Form_Monitor_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Button_G3.Visible = True Then
            Pic_View.Width = Me.Width - 20
        Else
            Pic_View.Width = Me.Width - 491
        End If
        Pic_View.Height = CInt(Pic_View.Width * 0.75)

        If Pic_View.Height > (Me.Height - 72) Then
            Pic_View.Height = Me.Height - 72
            Pic_View.Width = CInt(Pic_View.Height / 0.75)
        End If

        ' The video window is only repositioned while running. When stopped, it keeps the zero
        ' size set by Button_G1.
        If Button_G1.BackColor = Color.NavajoWhite Then
            SetVideoWindow(FM, Pic_View)
        End If

    End Sub

    '//----------------------------------------------------------------------
    '//【処理】Pic_MouseDown
    '//【引数】オブジェクト名
    '//----------------------------------------------------------------------
    Private Sub Pic_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The press point starts a drag in Pic_MouseMove; the cell is the one the popup menu acts on.
        mouseDownPoint = e.Location
        mObject = sender
        ' Cells without a Tag keep whatever menu they have. Gcom_PicBox_Delete sets it to Nothing,
        ' so emptied cells show no menu.
        If sender.Tag <> Nothing Then                    'データがあるか？
            sender.ContextMenuStrip = PopupMenu_Panel
        End If
    End Sub

    '//----------------------------------------------------------------------
    '//【処理】pic_MouseMove
    '//【引数】オブジェクト名
    '//----------------------------------------------------------------------
    Private Sub Pic_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove _
        , PictureBox1.MouseMove _
        , Pic_Stop_1.MouseMove _
        , Pic_Stop_4.MouseMove _
        , Pic_Stop_5.MouseMove _
        , Pic_Stop_6.MouseMove _
        , Pic_Stop_7.MouseMove _
        , Pic_Stop_8.MouseMove _
        , Pic_Stop_9.MouseMove _
        , Pic_Stop_10.MouseMove _
        , Pic_Stop_11.MouseMove _
        , Pic_Stop_12.MouseMove _
        , Pic_Stop_13.MouseMove _
        , Pic_Stop_14.MouseMove _
        , Pic_Stop_15.MouseMove _
        , Pic_Stop_16.MouseMove _
        , Pic_Stop_17.MouseMove _
        , Pic_Stop_18.MouseMove _
        , Pic_Stop_19.MouseMove _
        , Pic_Stop_20.MouseMove _
        , Pic_Stop_21.MouseMove _
        , Pic_Stop_22.MouseMove _
        , Pic_Stop_23.MouseMove _
        , Pic_Stop_24.MouseMove

        If Me.mouseDownPoint.IsEmpty = False Then
            ' The drag box is the system drag size centred on the press point. With a 4 by 4 size
            ' and a press at (50,50), it covers x and y from 48 to 51, so moving to x 52 starts
            ' the drag.
            Dim dragRect As Rectangle = _
                New Rectangle(CInt(mouseDownPoint.X - SystemInformation.DragSize.Width / 2), CInt(mouseDownPoint.Y - SystemInformation.DragSize.Height / 2), _
                SystemInformation.DragSize.Width, SystemInformation.DragSize.Height)

            If dragRect.Contains(e.X, e.Y) = False Then

                If sender.tag <> Nothing Then                    'データがあるか？
                    ' DoDragDrop returns when the drop ends. The press point is then cleared so
                    ' that one press gives at most one drag.
                    sender.DoDragDrop(sender.Image, DragDropEffects.Copy)

                    mouseDownPoint = Point.Empty
                End If
            End If
        End If
    End Sub

    '//----------------------------------------------------------------------
    '//【処理】Pic_MouseUp
    '//【引数】オブジェクト名
    '//      : e.button.values;1048576(Left),2097152(rigt),4194304(Middle)
    '//----------------------------------------------------------------------
    Private Sub Pic_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseUp _
    , PictureBox1.MouseUp _
    , Pic_Stop_1.MouseUp _
    , Pic_Stop_4.MouseUp _
    , Pic_Stop_5.MouseUp _
    , Pic_Stop_6.MouseUp _
    , Pic_Stop_7.MouseUp _
    , Pic_Stop_8.MouseUp _
    , Pic_Stop_9.MouseUp _
    , Pic_Stop_10.MouseUp _
    , Pic_Stop_11.MouseUp _
    , Pic_Stop_12.MouseUp _
    , Pic_Stop_13.MouseUp _
    , Pic_Stop_14.MouseUp _
    , Pic_Stop_15.MouseUp _
    , Pic_Stop_16.MouseUp _
    , Pic_Stop_17.MouseUp _
    , Pic_Stop_18.MouseUp _
    , Pic_Stop_19.MouseUp _
    , Pic_Stop_20.MouseUp _
    , Pic_Stop_21.MouseUp _
    , Pic_Stop_22.MouseUp _
    , Pic_Stop_23.MouseUp _
    , Pic_Stop_24.MouseUp


        ' A left release captures a frame into the cell and stamps it. A right release only
        ' cancels any pending drag so that the context menu can open.
        Select Case e.Button

            Case System.Windows.Forms.MouseButtons.Left        '取込処理

                If FM Is Nothing Then Exit Sub
                If Button_G1.BackColor = Color.LightSkyBlue Then Exit Sub

                Gcom_Snap(sender)

                Dim time1 As DateTime = Now()
                ' The Tag is a 17-digit timestamp: four digits of year, two each for month, day,
                ' hour, minute and second, and three for milliseconds. It serves both as the
                ' has-data marker and as the default save name.
                sender.Tag = String.Format("{0:D4}{1:D2}{2:D2}{3:D2}{4:D2}{5:D2}{6:D3}", _
                        time1.Year, time1.Month, time1.Day, time1.Hour, time1.Minute, time1.Second, time1.Millisecond)
                mouseDownPoint = Point.Empty

            Case System.Windows.Forms.MouseButtons.Right        'ポップアップメニュー

                ' Without this, the press point left by the right click could start a drag on the
                ' next mouse move.
                mouseDownPoint = Point.Empty

        End Select

    End Sub

End Class
