' [video] The Monitor's live video, captures into its cells, their menu and dragging.
Imports System.Reflection
Imports System.Drawing.Imaging
Imports Clip = System.Windows.Forms.Clipboard

Public Class VideoTests

    ' The camera picture: red over blue, so a frame upside down shows.
    Private Shared Function Camera() As Byte()
        Using bmp As New Bitmap(8, 6), ms As New MemoryStream()
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.Red)
                g.FillRectangle(Brushes.Blue, 0, 3, 8, 3)
            End Using
            bmp.Save(ms, ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    ' Whether img shows the camera picture at x (a fraction of its width).
    Private Shared Function Shows_Camera(ByVal img As Bitmap, Optional ByVal x As Double = 0.5) As Boolean
        Dim px = CInt(img.Width * x)
        Return img.GetPixel(px, img.Height \ 4).ToArgb() = Color.Red.ToArgb() AndAlso
               img.GetPixel(px, img.Height * 3 \ 4).ToArgb() = Color.Blue.ToArgb()
    End Function

    ' Whether the screen shows the camera picture in c (the renderer draws outside Paint, so
    ' DrawToBitmap misses it).
    Private Shared Function On_Screen(ByVal c As Control, Optional ByVal x As Double = 0.5) As Boolean
        Dim r = c.RectangleToScreen(c.ClientRectangle)
        Using bmp As New Bitmap(r.Width, r.Height)
            Using g = Graphics.FromImage(bmp)
                g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            End Using
            Return Shows_Camera(bmp, x)
        End Using
    End Function

    ' Raises a mouse event (OnMouseDown, OnMouseMove, OnMouseUp) through the control.
    Private Shared Sub Mouse(ByVal c As Control, ByVal what As String, ByVal b As MouseButtons, Optional ByVal x As Integer = 5)
        GetType(Control).GetMethod(what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(b, 1, x, x, 0)})
    End Sub

    Private Shared Sub Click(ByVal c As Control)
        Mouse(c, "OnMouseDown", MouseButtons.Left)
        Mouse(c, "OnMouseUp", MouseButtons.Left)
    End Sub

    ' Presses on the cell and moves past the drag size; true when a drag from the cell ran.
    ' Mono's drag loop ends on Escape, posted from a timer; it raises QueryContinueDrag on the source.
    Private Shared Function Drags(ByVal cell As Control) As Boolean
        Dim asked = False
        Dim h As QueryContinueDragEventHandler = Sub(o, e) asked = True
        Dim xplat = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI")
        Dim msg = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
        Dim post = xplat.GetMethod("PostMessage", BindingFlags.NonPublic Or BindingFlags.Static, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
        AddHandler cell.QueryContinueDrag, h
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub() post.Invoke(Nothing, {cell.Handle, [Enum].ToObject(msg, &H100), New IntPtr(Keys.Escape), IntPtr.Zero})
            t.Start()
            Mouse(cell, "OnMouseDown", MouseButtons.Left)
            Mouse(cell, "OnMouseMove", MouseButtons.Left, 40)
        End Using
        RemoveHandler cell.QueryContinueDrag, h
        Return asked
    End Function

    ' Runs body with the splicer, the camera picture and the main window, which it closes afterwards.
    Private Shared Sub With_Video(ByVal body As Action(Of SplicerDataExplorer.Form_Main, SplicerDataExplorer.Form_Monitor, Dialogs),
                                  Optional ByVal reply As Func(Of Form, String, DialogResult) = Nothing)
        Device.Clear()
        Device.Put("camera.png", Camera())
        Using s As New Splicer()
            Ui.With_Main(Sub(main, d) body(main, Ui.Forms.Form_Monitor, d), reply)
        End Using
    End Sub

    <Fact>
    Public Sub Start_shows_the_video_Hide_and_Show_resize_it_Stop_ends_it()
        With_Video(Sub(main, mon, d)
                       ' The splicer was found: the LCD caution in the status bar and in a message.
                       Assert.StartsWith("CAUTION: LCD screen", main.ToolLabel1.Text)
                       Assert.True(d.Saw("CAUTION: LCD screen"))
                       Assert.False(On_Screen(mon.Pic_View))

                       mon.Button_G1.PerformClick()
                       Assert.Equal("Stop", mon.Button_G1.Text)
                       Assert.True(Ui.WaitFor(Function() On_Screen(mon.Pic_View)))

                       ' Hide: the panels go, the view grows and the video fills it.
                       Dim small = mon.Pic_View.Width
                       mon.Button_G2.PerformClick()
                       Assert.False(mon.Panel_H1.Visible OrElse mon.Panel_H2.Visible OrElse mon.TableLayoutPanel2.Visible)
                       Assert.True(mon.Pic_View.Width > small)
                       Assert.True(Ui.WaitFor(Function() On_Screen(mon.Pic_View, 0.9)))

                       ' Show: the panels come back and the view shrinks.
                       Dim big = mon.Pic_View.Width
                       mon.Button_G3.PerformClick()
                       Assert.True(mon.Panel_H1.Visible AndAlso mon.Panel_H2.Visible AndAlso mon.TableLayoutPanel2.Visible)
                       Assert.True(mon.Pic_View.Width < big)

                       mon.Button_G1.PerformClick()
                       Assert.Equal("Start", mon.Button_G1.Text)
                       Assert.True(Ui.WaitFor(Function() Not On_Screen(mon.Pic_View)))
                   End Sub)
    End Sub

    <Fact>
    Public Sub A_left_click_captures_the_frame_into_the_cell_only_while_running()
        With_Video(Sub(main, mon, d)
                       Dim cell = mon.Pic_Stop_4
                       Click(cell)
                       Assert.Null(cell.Image)

                       mon.Button_G1.PerformClick()
                       Click(cell)
                       Assert.Equal(mon.Pic_View.Size, cell.Image.Size)
                       Assert.True(Shows_Camera(CType(cell.Image, Bitmap)))
                       Dim tag = CStr(cell.Tag)
                       Assert.Matches("^[0-9]{17}$", tag)
                       Assert.InRange(DateTime.ParseExact(tag, "yyyyMMddHHmmssfff", Nothing), Now.AddSeconds(-5), Now)
                       mon.Button_G1.PerformClick()
                   End Sub)
    End Sub

    <Fact>
    Public Sub The_menu_of_a_captured_cell_saves_copies_cuts_and_clears()
        ' The save dialog is answered with the name it offers, in a folder of its own: the dialog opens
        ' in the last folder used, and one with pictures makes Mono build thumbnails, which can deadlock it.
        Dim dir = Path.Combine(Device.Folder, "saved")
        Dim reply = Function(f As Form, text As String)
                        Dim name = f.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList)
                        Return If(name Is Nothing, DialogResult.OK, Dialogs.File(f, Path.Combine(dir, name.Text)))
                    End Function
        With_Video(Sub(main, mon, d)
                       Directory.CreateDirectory(dir)
                       Dim cells = {mon.Pic_Stop_4, mon.Pic_Stop_5, mon.Pic_Stop_6, mon.Pic_Stop_7}
                       mon.Button_G1.PerformClick()
                       For Each c In cells
                           Click(c)
                       Next
                       mon.Button_G1.PerformClick()
                       Dim a = cells(0)
                       Dim menu = Sub(c As PictureBox, item As ToolStripMenuItem)
                                      Mouse(c, "OnMouseDown", MouseButtons.Right)
                                      Assert.Same(mon.PopupMenu_Panel, c.ContextMenuStrip)
                                      item.PerformClick()
                                  End Sub

                       menu(a, mon.MenuItem1)
                       Dim saved = Path.Combine(dir, a.Tag & ".png")
                       Using img = Image.FromStream(New MemoryStream(File.ReadAllBytes(saved)))
                           Assert.Equal(ImageFormat.Png, img.RawFormat)
                           Assert.True(Shows_Camera(CType(img, Bitmap)))
                       End Using
                       File.Delete(saved)

                       ' Copy keeps the cell, and the clipboard keeps the image once the cell is cleared;
                       ' Cut empties the cell. (Mono's clipboard gives no image back, only its format.)
                       Clip.Clear()
                       menu(a, mon.MenuItem2)
                       Assert.True(Clip.ContainsImage())
                       Assert.NotNull(a.Image)
                       menu(a, mon.MenuItem4)
                       Assert.Null(a.Image)
                       Assert.True(Clip.ContainsImage())
                       Clip.Clear()
                       menu(cells(1), mon.MenuItem3)
                       Assert.True(Clip.ContainsImage())
                       Assert.Null(cells(1).Image)

                       ' All Clear empties the captured cells and passes over the empty ones.
                       menu(cells(2), mon.MenuItem5)
                       Assert.True(cells.All(Function(c) c.Image Is Nothing AndAlso c.Tag Is Nothing))
                   End Sub, reply)
    End Sub

    <Fact>
    Public Sub Dragging_a_captured_cell_starts_a_drag_an_empty_one_none()
        With_Video(Sub(main, mon, d)
                       mon.Button_G1.PerformClick()
                       Click(mon.Pic_Stop_4)
                       mon.Button_G1.PerformClick()
                       Assert.True(Drags(mon.Pic_Stop_4))
                       Assert.False(Drags(mon.Pic_Stop_5))
                   End Sub)
    End Sub
End Class

