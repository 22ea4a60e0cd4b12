' [fsilib] Jobs that reach the splicer's memory through the FSILib driver stand-in.
Public Class FsiLibTests

    ' Runs body with a fresh device folder and the main window, which it closes afterwards.
    Private Shared Sub With_Main(ByVal body As Action(Of SplicerDataExplorer.Form_Main))
        Device.Clear()
        ' The Dialogs recorder is dropped, and every modal form still gets OK.
        Ui.With_Main(Sub(main, d) body(main))
    End Sub

    <Fact>
    Public Sub Capture_list_shows_records_details_and_pictures()
        With_Main(Sub(main)
                      ' Capture records at 2300, each line ended by CRLF. Field 7 (X or Y) picks
                      ' the picture box that is filled.
                      Device.Put_Text("2300", "1,2026/12/01,10,SM,SM,2,Good,X,25,1013,first", _
                                              "2,2026/12/02,11,MM,MM,3,Good,Y,24,1012,second")
                      ' 2101 and 2102 are the pictures of records 1 and 2.
                      Device.Put("2101", Device.Png(Color.Red))
                      Device.Put("2102", Device.Png(Color.Blue))
                      main.ToolButton_Capture.PerformClick()
                      Dim cap = Ui.Forms.Form_Capture
                      Assert.True(cap.Visible)
                      Assert.Equal(2, cap.DataGridView1.RowCount)
                      ' DataGridView2(1, r) is the value of detail field r + 1: row 0 is the date,
                      ' row 9 the comment.
                      Assert.Equal("2026/12/01", cap.DataGridView2(1, 0).Value)
                      Assert.Equal("first", cap.DataGridView2(1, 9).Value)
                      Assert.Equal(Color.Red.ToArgb(), Ui.Argb(cap.Pic_Stop_X.Image))
                      Assert.Null(cap.Pic_Stop_Y.Image)

                      ' Another row: its details and its picture, a Y one.
                      cap.DataGridView1.CurrentCell = cap.DataGridView1(1, 1)
                      Assert.Equal("2026/12/02", cap.DataGridView2(1, 0).Value)
                      Assert.Equal(Color.Blue.ToArgb(), Ui.Argb(cap.Pic_Stop_Y.Image))
                      Assert.Null(cap.Pic_Stop_X.Image)

                      ' Nothing at 2300.
                      File.Delete(Path.Combine(Device.Folder, "2300"))
                      Assert.False(cap.Data_Set_Capture())
                      ' One record without its line end: no record to show.
                      Device.Put("2300", Text.Encoding.ASCII.GetBytes("3,2026/12/03,12,SM,SM,2,Good,X,25,1013,third"))
                      Assert.False(cap.Data_Set_Capture())
                  End Sub)
    End Sub

    <Fact>
    Public Sub Memory_record_shows_its_fields_and_pictures()
        With_Main(Sub(main)
                      ' A header line and then two records; the second has a blank number " ".
                      Device.Put_Text("3300", "No.,Date,Fusion Program,Arc count,Column1,end", _
                                              "5,2026/12/01,10,2,a,b", _
                                              " ,2026/12/03,12,4,a,b")
                      Device.Put("3105", Device.Png(Color.Red))
                      Device.Put("3205", Device.Png(Color.Blue))
                      main.ToolButton_Memory.PerformClick()
                      Dim mem = Ui.Forms.Form_Memory_1
                      Assert.True(mem.Visible)
                      ' One combo entry per record; the header is not counted.
                      Assert.Equal(2, main.ToolCombo_Memory.Items.Count)
                      ' Three rows: Date, Fusion Program and Arc count, the fields between No. and
                      ' Column1.
                      Assert.Equal(3, mem.DataGridView1.RowCount)
                      Assert.Equal("Fusion Program", mem.DataGridView1(0, 1).Value)
                      Assert.Equal("10", mem.DataGridView1(1, 1).Value)
                      Assert.Equal(Color.Red.ToArgb(), Ui.Argb(mem.Pic_Stop_X.Image))
                      Assert.Equal(Color.Blue.ToArgb(), Ui.Argb(mem.Pic_Stop_Y.Image))

                      ' A blank record number leaves both pictures empty.
                      main.ToolCombo_Memory.SelectedIndex = 1
                      Assert.Equal("12", mem.DataGridView1(1, 1).Value)
                      Assert.Null(mem.Pic_Stop_X.Image)
                      Assert.Null(mem.Pic_Stop_Y.Image)
                  End Sub)
    End Sub

    <Fact>
    Public Sub Monitor_keypad_and_send_reach_the_splicer()
        With_Main(Sub(main)
                      Dim mon = Ui.Forms.Form_Monitor
                      mon.Button5.PerformClick()
                      mon.Button9.PerformClick()
                      ' Each key press is appended to keys as its number on a line of its own.
                      Assert.Equal("5" & vbLf & "9" & vbLf, Device.Read("keys"))

                      mon.TextBox1.Text = " 1234 "
                      mon.Button_Send.PerformClick()
                      ' The text is trimmed of its spaces before it is written to 9000.
                      Assert.Equal("1234", Device.Read("9000"))

                      ' Empty text sends nothing.
                      File.Delete(Path.Combine(Device.Folder, "9000"))
                      mon.TextBox1.Text = ""
                      mon.Button_Send.PerformClick()
                      Assert.False(File.Exists(Path.Combine(Device.Folder, "9000")))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Install_presses_F11_while_the_splicer_shows_video()
        With_Main(Sub(main)
                      ' A 1 at video marks the splicer as showing video, so Button2 sends key 34
                      ' first.
                      Device.Put("video", Text.Encoding.ASCII.GetBytes("1"))
                      main.ToolButton_Install.PerformClick()
                      Ui.Forms.Form_Install.Button2.PerformClick()
                      Assert.Equal("34" & vbLf, Device.Read("keys"))
                  End Sub)
    End Sub
End Class
