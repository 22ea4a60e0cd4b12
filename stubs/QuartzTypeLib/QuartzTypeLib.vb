' Stand-in for DirectShow's type library QuartzTypeLib (quartz.dll): a filter graph whose source
' filter, registered while it exists, is the splicer camera picture $FSILIB_DIR/camera.png
' (default folder /tmp/fsilib), and whose video renderer draws it into the owner window.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace QuartzTypeLib

    Public Interface IMediaControl
        Sub Run()
        Sub Pause()
        Sub [Stop]()
        ReadOnly Property FilterCollection As Object
        ReadOnly Property RegFilterCollection As Object
    End Interface

    Public Interface IRegFilterInfo
        ReadOnly Property Name As String
        Sub Filter(<Out> ByRef ppUnk As Object)
    End Interface

    Public Interface IFilterInfo
        ReadOnly Property Name As String
        ReadOnly Property Pins As Object
    End Interface

    Public Interface IPinInfo
        ReadOnly Property Name As String
        Sub Render()
    End Interface

    <ComImport, Guid("56A868B4-0AD4-11CE-B03A-0020AF0BA770"), InterfaceType(ComInterfaceType.InterfaceIsDual)>
    Public Interface IVideoWindow
        Property WindowStyle As Integer
        Property Owner As Integer
        Sub SetWindowPosition(Left As Integer, Top As Integer, Width As Integer, Height As Integer)
    End Interface

    <ComImport, Guid("329BB360-F6EA-11D1-9038-00A0C9697298"), InterfaceType(ComInterfaceType.InterfaceIsDual)>
    Public Interface IBasicVideo2
        ReadOnly Property AvgTimePerFrame As Double
        ReadOnly Property BitRate As Integer
        ReadOnly Property BitErrorRate As Integer
        ReadOnly Property VideoWidth As Integer
        ReadOnly Property VideoHeight As Integer
        Property SourceLeft As Integer
        Property SourceWidth As Integer
        Property SourceTop As Integer
        Property SourceHeight As Integer
        Property DestinationLeft As Integer
        Property DestinationWidth As Integer
        Property DestinationTop As Integer
        Property DestinationHeight As Integer
        Sub SetSourcePosition(Left As Integer, Top As Integer, Width As Integer, Height As Integer)
        Sub GetSourcePosition(ByRef pLeft As Integer, ByRef pTop As Integer, ByRef pWidth As Integer, ByRef pHeight As Integer)
        Sub SetDefaultSourcePosition()
        Sub SetDestinationPosition(Left As Integer, Top As Integer, Width As Integer, Height As Integer)
        Sub GetDestinationPosition(ByRef pLeft As Integer, ByRef pTop As Integer, ByRef pWidth As Integer, ByRef pHeight As Integer)
        Sub SetDefaultDestinationPosition()
        Sub GetVideoSize(ByRef pWidth As Integer, ByRef pHeight As Integer)
        Sub GetVideoPaletteEntries(StartIndex As Integer, Entries As Integer, ByRef pRetrieved As Integer, ByRef pPalette As Integer)
        Sub GetCurrentImage(ByRef pBufferSize As Integer, pDIBImage As IntPtr)
    End Interface

    ' Empty COM base: instances are RCWs (ReleaseComObject accepts them), and a cast to a COM
    ' interface the class lacks goes through QueryInterface to the object its callback made.
    ' Each instance calls GC.SuppressFinalize: when the AppDomain unloads, Mono may free the
    ' callback object's CCW first, and the RCW's finalizer would then Release freed memory (SIGSEGV).
    <ComImport, Guid("7B1C4E52-3A0D-4F8E-9C61-2D5E8A4B9F13")>
    Public Class ComBase
    End Class

    Friend Module Com
        Friend Const Source = "FusionSplicers Image Filter"
        Function Create(aggregator As IntPtr) As IntPtr
            Return Marshal.GetIUnknownForObject(New Object)
        End Function
    End Module

    Public Class FilgraphManager
        Inherits ComBase
        Implements IMediaControl
        <ThreadStatic> Private Shared Made As Renderer
        Private ReadOnly R As Renderer = Made
        Private ReadOnly Filters As New ArrayList

        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Make)
        End Sub
        Sub New()
            GC.SuppressFinalize(Me)
        End Sub
        Private Shared Function Make(aggregator As IntPtr) As IntPtr
            Made = New Renderer
            Return Marshal.GetIUnknownForObject(Made)
        End Function

        ''' <summary>
        ''' Only starts the drawing timer, and only after Render has set Connected; a DirectShow
        ''' graph streams frames through its filters.
        ''' </summary>
        Public Sub Run() Implements IMediaControl.Run
            R.State(True)
        End Sub
        Public Sub Pause() Implements IMediaControl.Pause
            R.State(False)
        End Sub
        ''' <summary>
        ''' Stop does just what Pause does here. In DirectShow they differ: Pause keeps the graph
        ''' cued, while Stop releases its streaming resources.
        ''' </summary>
        Public Sub [Stop]() Implements IMediaControl.Stop
            R.State(False)
        End Sub
        Public ReadOnly Property FilterCollection As Object Implements IMediaControl.FilterCollection
            Get
                Return New Coll(Filters)
            End Get
        End Property
        Public ReadOnly Property RegFilterCollection As Object Implements IMediaControl.RegFilterCollection
            Get
                Dim l As New ArrayList
                ' Lists at most one filter, the camera source, and only while camera.png exists;
                ' DirectShow lists every registered filter.
                If File.Exists(Renderer.Camera) Then l.Add(New RegFilter(Filters, R))
                Return New Coll(l)
            End Get
        End Property
    End Class

    Friend Class Coll
        Inherits ComBase
        Implements IEnumerable
        Private ReadOnly L As ArrayList
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Sub New(items As ArrayList)
            GC.SuppressFinalize(Me)
            L = New ArrayList(items)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return L.GetEnumerator()
        End Function
    End Class

    ' The registered source filter; Filter adds a new instance of it to the graph.
    Friend Class RegFilter
        Inherits ComBase
        Implements IRegFilterInfo
        Private ReadOnly Graph As ArrayList, R As Renderer
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Sub New(graph As ArrayList, r As Renderer)
            GC.SuppressFinalize(Me)
            Me.Graph = graph
            Me.R = r
        End Sub
        Public ReadOnly Property Name As String Implements IRegFilterInfo.Name
            Get
                Return Source
            End Get
        End Property
        Public Sub Filter(<Out> ByRef ppUnk As Object) Implements IRegFilterInfo.Filter
            ppUnk = New SourceFilter(R)
            Graph.Add(ppUnk)
        End Sub
    End Class

    Friend Class SourceFilter
        Inherits ComBase
        Implements IFilterInfo
        Private ReadOnly R As Renderer
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Sub New(r As Renderer)
            GC.SuppressFinalize(Me)
            Me.R = r
        End Sub
        Public ReadOnly Property Name As String Implements IFilterInfo.Name
            Get
                Return Source
            End Get
        End Property
        Public ReadOnly Property Pins As Object Implements IFilterInfo.Pins
            Get
                Return New Coll(New ArrayList From {New OutputPin(R)})
            End Get
        End Property
    End Class

    Friend Class OutputPin
        Inherits ComBase
        Implements IPinInfo
        Private ReadOnly R As Renderer
        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf Create)
        End Sub
        Sub New(r As Renderer)
            GC.SuppressFinalize(Me)
            Me.R = r
        End Sub
        Public ReadOnly Property Name As String Implements IPinInfo.Name
            Get
                Return "Output"
            End Get
        End Property
        ' Connects the source to the graph's video renderer.
        Public Sub Render() Implements IPinInfo.Render
            ' Only sets a flag here, so no renderer ever joins FilterCollection. DirectShow's
            ' Render builds the downstream filters and adds them to the graph.
            R.Connected = True
        End Sub
    End Class

    ' The graph's video renderer: while running it draws the camera picture, scaled, into the
    ' owner window at the set position (a timer on the thread that ran the graph).
    <ComVisible(True)>
    Friend Class Renderer
        Implements IVideoWindow, IBasicVideo2
        Friend Connected As Boolean
        Private Own, Style, X, Y, W, H As Integer
        Private Img As Bitmap, Stamp As Date
        Private WithEvents Clock As Timer

        Friend Shared ReadOnly Property Camera As String
            Get
                Dim d = Environment.GetEnvironmentVariable("FSILIB_DIR")
                Return Path.Combine(If(String.IsNullOrEmpty(d), "/tmp/fsilib", d), "camera.png")
            End Get
        End Property

        ' The current frame: the picture, read again when the file changes.
        Private Function Frame() As Bitmap
            Dim t = File.GetLastWriteTimeUtc(Camera)
            If t <> Stamp Then
                Try
                    Using s As New MemoryStream(File.ReadAllBytes(Camera)), b As New Bitmap(s)
                        Img = New Bitmap(b)
                    End Using
                    Stamp = t
                Catch ex As Exception ' missing or half written: keep the last frame
                End Try
            End If
            Return Img
        End Function

        ' Without a connected renderer IBasicVideo2 has nothing to forward to; IVideoWindow calls
        ' are kept and draw nothing (the clock only runs with a renderer).
        Private Sub Need()
            If Not Connected Then Throw New COMException("No video renderer.", &H80004002)
        End Sub

        Friend Sub State(running As Boolean)
            If Clock Is Nothing Then Clock = New Timer With {.Interval = 40}
            Clock.Enabled = running AndAlso Connected
        End Sub

        Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
            Dim c = Control.FromHandle(New IntPtr(Own))
            If c Is Nothing OrElse W <= 0 OrElse H <= 0 Then Return
            Using g = c.CreateGraphics()
                g.DrawImage(Frame(), X, Y, W, H)
            End Using
        End Sub

        ''' <summary>
        ''' Stored and returned but never applied, unlike DirectShow, which changes the video
        ''' window's style.
        ''' </summary>
        Public Property WindowStyle As Integer Implements IVideoWindow.WindowStyle
            Get
                Return Style
            End Get
            Set(value As Integer)
                Style = value
            End Set
        End Property

        Public Property Owner As Integer Implements IVideoWindow.Owner
            Get
                Return Own
            End Get
            Set(value As Integer)
                Own = value
            End Set
        End Property

        ''' <summary>
        ''' The picture is painted onto the owner itself at each tick, not into a child video window
        ''' as DirectShow creates, so the owner's own painting can cover it between ticks.
        ''' </summary>
        Public Sub SetWindowPosition(Left As Integer, Top As Integer, Width As Integer, Height As Integer) Implements IVideoWindow.SetWindowPosition
            X = Left : Y = Top : W = Width : H = Height
            Dim c = Control.FromHandle(New IntPtr(Own))
            If c IsNot Nothing Then c.Invalidate()
        End Sub

        Public Property SourceWidth As Integer Implements IBasicVideo2.SourceWidth, IBasicVideo2.VideoWidth
            Get
                Need()
                Return Frame().Width
            End Get
            Set(value As Integer)
                ' Setting throws here; DirectShow sets the source rectangle's width.
                Throw New NotImplementedException
            End Set
        End Property

        Public Property SourceHeight As Integer Implements IBasicVideo2.SourceHeight, IBasicVideo2.VideoHeight
            Get
                Need()
                Return Frame().Height
            End Get
            Set(value As Integer)
                Throw New NotImplementedException
            End Set
        End Property

        ' With no buffer: the size of the DIB; else the DIB: BITMAPINFOHEADER, then 32-bit rows bottom-up.
        Public Sub GetCurrentImage(ByRef pBufferSize As Integer, pDIBImage As IntPtr) Implements IBasicVideo2.GetCurrentImage
            Need()
            Dim f = Frame(), wd = f.Width, ht = f.Height
            If pDIBImage = IntPtr.Zero Then
                pBufferSize = 40 + wd * ht * 4
                Return
            End If
            Marshal.Copy({40, wd, ht, &H200001, 0, wd * ht * 4, 0, 0, 0, 0}, 0, pDIBImage, 10)
            Dim d = f.LockBits(New Rectangle(0, 0, wd, ht), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Dim row(wd * 4 - 1) As Byte
            For i = 0 To ht - 1
                Marshal.Copy(d.Scan0 + i * d.Stride, row, 0, row.Length)
                Marshal.Copy(row, 0, pDIBImage + 40 + (ht - 1 - i) * row.Length, row.Length)
            Next
            f.UnlockBits(d)
        End Sub

        ' Members the program does not use.
        Public ReadOnly Property AvgTimePerFrame As Double Implements IBasicVideo2.AvgTimePerFrame
            Get
                Throw New NotImplementedException
            End Get
        End Property
        ''' <summary>
        ''' This property and the members after it throw here, where DirectShow returns or sets the
        ''' values; this one property stands for eight IBasicVideo2 properties.
        ''' </summary>
        Public Property Unused As Integer Implements IBasicVideo2.BitRate, IBasicVideo2.BitErrorRate, IBasicVideo2.SourceLeft, IBasicVideo2.SourceTop, IBasicVideo2.DestinationLeft, IBasicVideo2.DestinationWidth, IBasicVideo2.DestinationTop, IBasicVideo2.DestinationHeight
            Get
                Throw New NotImplementedException
            End Get
            Set(value As Integer)
                Throw New NotImplementedException
            End Set
        End Property
        Public Sub SetPosition(Left As Integer, Top As Integer, Width As Integer, Height As Integer) Implements IBasicVideo2.SetSourcePosition, IBasicVideo2.SetDestinationPosition
            Throw New NotImplementedException
        End Sub
        Public Sub GetPosition(ByRef pLeft As Integer, ByRef pTop As Integer, ByRef pWidth As Integer, ByRef pHeight As Integer) Implements IBasicVideo2.GetSourcePosition, IBasicVideo2.GetDestinationPosition
            Throw New NotImplementedException
        End Sub
        Public Sub SetDefault() Implements IBasicVideo2.SetDefaultSourcePosition, IBasicVideo2.SetDefaultDestinationPosition
            Throw New NotImplementedException
        End Sub
        Public Sub GetVideoSize(ByRef pWidth As Integer, ByRef pHeight As Integer) Implements IBasicVideo2.GetVideoSize
            Throw New NotImplementedException
        End Sub
        Public Sub GetVideoPaletteEntries(StartIndex As Integer, Entries As Integer, ByRef pRetrieved As Integer, ByRef pPalette As Integer) Implements IBasicVideo2.GetVideoPaletteEntries
            Throw New NotImplementedException
        End Sub
    End Class

End Namespace
