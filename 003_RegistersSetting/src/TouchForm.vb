' Defines fields for a partial form class that inherits BaseSmallForm2: dozens of ButtonLabel
' controls, a timer, labels, paging counters and window handles. It also imports the Win32
' SetForegroundWindow function, exposes a class-wide UserTouch event and releases its component
' container on disposal. The interop import below is needed for the DllImport attribute.
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class TouchForm
    Inherits BaseSmallForm2

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every ButtonLabel is declared WithEvents, so Handles clauses in this class can bind to its
    ''' events; each field stays Nothing until a control is assigned to it.
    ''' </summary>
    Friend WithEvents ButtonLabelD1 As ButtonLabel
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ButtonLabelD2 As ButtonLabel
    Friend WithEvents ButtonLabelD3 As ButtonLabel
    Friend WithEvents ButtonLabelD4 As ButtonLabel
    Friend WithEvents ButtonLabelD5 As ButtonLabel
    Friend WithEvents ButtonLabelD6 As ButtonLabel
    Friend WithEvents ButtonLabelD7 As ButtonLabel
    Friend WithEvents ButtonLabelD8 As ButtonLabel
    Friend WithEvents ButtonLabelD9 As ButtonLabel
    Friend WithEvents ButtonLabelD0 As ButtonLabel
    Friend WithEvents ButtonLabelD00 As ButtonLabel
    Friend WithEvents ButtonLabelSlash As ButtonLabel
    Friend WithEvents ButtonLabelPlus As ButtonLabel
    Friend WithEvents ButtonLabelEnter As ButtonLabel
    Friend WithEvents ButtonLabelDEL As ButtonLabel
    Friend WithEvents ButtonLabelBS As ButtonLabel
    Friend WithEvents ButtonLabel18 As ButtonLabel
    Friend WithEvents ButtonLabelRad2 As ButtonLabel
    Friend WithEvents ButtonLabelRad1 As ButtonLabel
    Friend WithEvents ButtonLabel17 As ButtonLabel
    Friend WithEvents ButtonLabel16 As ButtonLabel
    Friend WithEvents ButtonLabel15 As ButtonLabel
    Friend WithEvents ButtonLabel14 As ButtonLabel
    Friend WithEvents ButtonLabel13 As ButtonLabel
    Friend WithEvents ButtonLabel12 As ButtonLabel
    Friend WithEvents ButtonLabelF8 As ButtonLabel
    Friend WithEvents ButtonLabelF7 As ButtonLabel
    Friend WithEvents ButtonLabelF6 As ButtonLabel
    Friend WithEvents ButtonLabelF5 As ButtonLabel
    Friend WithEvents ButtonLabelF4 As ButtonLabel
    Friend WithEvents ButtonLabelF3 As ButtonLabel
    Friend WithEvents ButtonLabelF2 As ButtonLabel
    Friend WithEvents ButtonLabelF1 As ButtonLabel
    Friend WithEvents ButtonLabelF12 As ButtonLabel
    Friend WithEvents ButtonLabelF11 As ButtonLabel
    Friend WithEvents ButtonLabelF10 As ButtonLabel
    Friend WithEvents ButtonLabelF9 As ButtonLabel
    Friend WithEvents ButtonLabelDecimal As ButtonLabel
    Friend WithEvents ButtonLabelPGUP As ButtonLabel
    Friend WithEvents ButtonLabelPGDN As ButtonLabel
    Friend WithEvents ButtonLabelMinus As ButtonLabel
    Friend WithEvents ButtonLabelAsterisk As ButtonLabel
    Friend WithEvents ButtonLabelESC As ButtonLabel
    Friend WithEvents ButtonLabelLEFT As ButtonLabel
    Friend WithEvents ButtonLabelRIGHT As ButtonLabel
    Friend WithEvents ButtonLabelDOWN As ButtonLabel
    Friend WithEvents ButtonLabelUP As ButtonLabel
    ''' <summary>
    ''' Plain Labels, unlike the ButtonLabel fields around them.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonLabel58 As ButtonLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonLabelBtn9 As ButtonLabel
    Friend WithEvents ButtonLabelBtn10 As ButtonLabel
    Friend WithEvents ButtonLabelBtn11 As ButtonLabel
    Friend WithEvents ButtonLabelBtn12 As ButtonLabel
    Friend WithEvents ButtonLabelBtn13 As ButtonLabel
    Friend WithEvents ButtonLabelBtn14 As ButtonLabel
    Friend WithEvents ButtonLabelBtn15 As ButtonLabel
    Friend WithEvents ButtonLabelBtn16 As ButtonLabel
    Friend WithEvents ButtonLabelBtn17 As ButtonLabel
    Friend WithEvents ButtonLabelBtn18 As ButtonLabel
    Friend WithEvents ButtonLabelBtn19 As ButtonLabel
    Friend WithEvents ButtonLabelBtn20 As ButtonLabel
    Friend WithEvents ButtonLabel61 As ButtonLabel
    Friend WithEvents ButtonLabel62 As ButtonLabel
    Friend WithEvents ButtonLabel63 As ButtonLabel
    Friend WithEvents ButtonLabel64 As ButtonLabel
    Friend WithEvents ButtonLabel65 As ButtonLabel
    Friend WithEvents ButtonLabel66 As ButtonLabel
    Friend WithEvents ButtonLabel67 As ButtonLabel
    Friend WithEvents ButtonLabel68 As ButtonLabel
    Friend WithEvents ButtonLabelRad11 As ButtonLabel
    Friend WithEvents ButtonLabelRad12 As ButtonLabel

    ''' <summary>
    ''' Shared, so every TouchForm instance reads and writes this same reference.
    ''' </summary>
    Private Shared _parent As Form
    ''' <summary>
    ''' Both Integer fields start at 0 until set.
    ''' </summary>
    Private pageTab As Integer
    Private page As Integer

    ''' <summary>
    ''' IntPtr fields start as IntPtr.Zero, which Win32 calls treat as no window.
    ''' </summary>
    Private h As IntPtr
    Private targetWindowHandle As IntPtr

    ''' <summary>
    ''' Binds to user32 SetForegroundWindow. It returns nonzero when the window was brought to the
    ''' foreground and zero when the request was refused.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetForegroundWindow")>
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' A Shared event is attached to the class rather than to one form. Subscribers stay referenced
    ''' until they remove their handler.
    ''' </summary>
    Public Shared Event UserTouch As UserTouchEventHandler

    ''' <summary>
    ''' The counter starts at 0 for each new form instance.
    ''' </summary>
    Private cnt As Integer
    ''' <summary>
    ''' Dim at class level declares a Private field; it starts as Nothing.
    ''' </summary>
    Dim sfOpenInput As String

    ''' <summary>
    ''' The debugger steps over this method instead of stopping inside it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base class is disposed even if disposing the components
        ' throws.
        Try
            ' disposing is False on a finalizer call, and managed components are released only on
            ' explicit disposal. components is Nothing when no component was ever added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class receives the same disposing flag so it can release its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
