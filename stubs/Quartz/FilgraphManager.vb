' Stand-in for DirectShow's filter graph (QuartzTypeLib, a Windows COM component). It plays nothing:
' rendering, running and stopping do nothing, the video size stays as the caller had it, and the
' event queue is always empty.
Namespace Global.QuartzTypeLib

    Public Interface IMediaControl
        Sub RenderFile(ByVal strFilename As String)
        Sub Run()
        Sub [Stop]()
        Sub StopWhenReady()
    End Interface

    Public Interface IBasicVideo
        Sub GetVideoSize(ByRef pWidth As Integer, ByRef pHeight As Integer)
    End Interface

    Public Interface IBasicAudio
        Property Volume As Integer
    End Interface

    Public Interface IVideoWindow
        Property Owner As Integer
        Property WindowStyle As Integer
        Property Visible As Integer
        Property MessageDrain As Integer
        Sub SetWindowPosition(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer)
    End Interface

    Public Interface IMediaEventEx
        Sub SetNotifyWindow(ByVal hwnd As Integer, ByVal lMsg As Integer, ByVal lInstanceData As Integer)
        Sub GetEvent(ByRef lEventCode As Integer, ByRef lParam1 As Integer, ByRef lParam2 As Integer, ByVal msTimeout As Integer)
        Sub FreeEventParams(ByVal lEvCode As Integer, ByVal lParam1 As Integer, ByVal lParam2 As Integer)
    End Interface

    Public Class FilgraphManager
        Implements IMediaControl, IBasicVideo, IBasicAudio, IVideoWindow, IMediaEventEx

        Public Sub RenderFile(ByVal strFilename As String) Implements IMediaControl.RenderFile
        End Sub

        Public Sub Run() Implements IMediaControl.Run
        End Sub

        Public Sub [Stop]() Implements IMediaControl.Stop
        End Sub

        Public Sub StopWhenReady() Implements IMediaControl.StopWhenReady
        End Sub

        Public Sub GetVideoSize(ByRef pWidth As Integer, ByRef pHeight As Integer) Implements IBasicVideo.GetVideoSize
        End Sub

        ''' <summary>
        ''' Volume keeps any value set here. DirectShow's IBasicAudio takes only -10000 to 0 and
        ''' refuses other values.
        ''' </summary>
        Public Property Volume As Integer Implements IBasicAudio.Volume
        Public Property Owner As Integer Implements IVideoWindow.Owner
        Public Property WindowStyle As Integer Implements IVideoWindow.WindowStyle
        Public Property Visible As Integer Implements IVideoWindow.Visible
        Public Property MessageDrain As Integer Implements IVideoWindow.MessageDrain

        Public Sub SetWindowPosition(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer) Implements IVideoWindow.SetWindowPosition
        End Sub

        Public Sub SetNotifyWindow(ByVal hwnd As Integer, ByVal lMsg As Integer, ByVal lInstanceData As Integer) Implements IMediaEventEx.SetNotifyWindow
        End Sub

        ''' <summary>No event is ever queued, so this fails like an empty queue does.</summary>
        Public Sub GetEvent(ByRef lEventCode As Integer, ByRef lParam1 As Integer, ByRef lParam2 As Integer, ByVal msTimeout As Integer) Implements IMediaEventEx.GetEvent
            ' msTimeout is ignored: this fails at once. DirectShow's GetEvent waits up to
            ' msTimeout milliseconds for an event before giving E_ABORT.
            Throw New System.Runtime.InteropServices.COMException("no event", &H80004004)
        End Sub

        Public Sub FreeEventParams(ByVal lEvCode As Integer, ByVal lParam1 As Integer, ByVal lParam2 As Integer) Implements IMediaEventEx.FreeEventParams
        End Sub
    End Class

    Public Class FilgraphManagerClass
        Inherits FilgraphManager
    End Class

End Namespace
