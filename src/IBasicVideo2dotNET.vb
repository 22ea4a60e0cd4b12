' The program's own declaration of DirectShow's IBasicVideo2, whose GetCurrentImage takes a plain
' pointer so that the first call can pass IntPtr.Zero. Members keep IBasicVideo2's vtable order.
<ComImport, Guid("329BB360-F6EA-11D1-9038-00A0C9697298"), InterfaceType(ComInterfaceType.InterfaceIsDual)> _
Public Interface IBasicVideo2dotNET
    ''' <summary>
    ''' With a dual interface the IDispatch slots come first. Each property then takes a get slot,
    ''' and a settable one also a put slot after it, so adding, removing or reordering any member
    ''' shifts every later call.
    ''' </summary>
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
    Sub SetSourcePosition(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer)
    Sub GetSourcePosition(ByRef pLeft As Integer, ByRef pTop As Integer, ByRef pWidth As Integer, ByRef pHeight As Integer)
    Sub SetDefaultSourcePosition()
    Sub SetDestinationPosition(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer)
    Sub GetDestinationPosition(ByRef pLeft As Integer, ByRef pTop As Integer, ByRef pWidth As Integer, ByRef pHeight As Integer)
    Sub SetDefaultDestinationPosition()
    Sub GetVideoSize(ByRef pWidth As Integer, ByRef pHeight As Integer)
    Sub GetVideoPaletteEntries(ByVal StartIndex As Integer, ByVal Entries As Integer, ByRef pRetrieved As Integer, ByRef pPalette As Integer)
    ''' <summary>
    ''' Called twice: with IntPtr.Zero, pBufferSize receives the byte count needed. Then, given a
    ''' buffer of that many bytes, it is filled with a BITMAPINFOHEADER followed by the pixels.
    ''' </summary>
    Sub GetCurrentImage(ByRef pBufferSize As Integer, ByVal pDIBImage As IntPtr)
End Interface
