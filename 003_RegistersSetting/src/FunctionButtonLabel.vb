''' <summary>
''' Composite control that arranges up to fifteen child controls in a three-row grid and re-raises
''' their clicks as one ControlClick event. Each F1 to F15 property forwards to a child's LText,
''' RText, Enabled or Visible, so the children hold all per-button state and this class adds only
''' _buttonLength and the init flag. _buttonLength chooses between four columns, with F13 to F15
''' shrunk to zero size, and five columns with F13 to F15 shown. It also gates the Enabled and
''' Visible setters and the click forwarding for those three. The constructor must finish
''' InitializeComponent and set the flag before Control_Resize does any layout.
''' </summary>
Public Class FunctionButtonLabel
    ''' <summary>
    ''' Stays False until the constructor has run InitializeComponent; Control_Resize checks it so
    ''' that Resize events raised while the children are still being created and sized do no layout.
    ''' </summary>
    Dim _initializedComponentFlag As Boolean '是否完成初始化組件
    ''' <summary>
    ''' Width of the control as it stood right after InitializeComponent, recorded once in the
    ''' constructor.
    ''' </summary>
    Dim _baseWidth As Integer = 0            '基本寬度
    ''' <summary>
    ''' Count of buttons in use; members compare it against 12 and 15 in different ways, so a value
    ''' such as 13 collapses F13 to F15 in Control_Resize, lets their Enabled and Visible setters
    ''' honour the value, and forwards their clicks.
    ''' </summary>
    Dim _buttonLength As Integer = 12        '鈕元素長度

    ''' <summary>
    ''' The attribute only tells the designer which value need not be serialized; the field
    ''' initializer on _buttonLength is what gives it 12 at construction.
    ''' </summary>
    <System.ComponentModel.DefaultValue(12)> _
    Public Property ButtonLength() As Integer
        Get
            Return _buttonLength
        End Get
        Set(ByVal value As Integer)
            ' Only stores the count; nothing here re-runs the layout or re-applies F13 to F15
            ' Enabled and Visible, so a change takes effect on the next Resize and on the next
            ' assignment of those properties.
            _buttonLength = value
        End Set
    End Property

    '<---F1~F15元件增減註解
    '設置F1按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F1Text() As String
        Get
            ' There is no backing field here; the value read back is whatever the child's LText
            ' returns.
            F1Text = F1ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            ' F1Enabled tests this text only when it is assigned, so set the caption before
            ' enabling the button; clearing the caption later does not disable a button that is
            ' already enabled.
            F1ButtonLabel.LText = value
        End Set
    End Property
    '設置F2按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F2Text() As String
        Get
            F2Text = F2ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F2ButtonLabel.LText = value
        End Set
    End Property
    '設置F3按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F3Text() As String
        Get
            F3Text = F3ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F3ButtonLabel.LText = value
        End Set
    End Property
    '設置F4按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F4Text() As String
        Get
            F4Text = F4ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F4ButtonLabel.LText = value
        End Set
    End Property
    '設置F5按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F5Text() As String
        Get
            F5Text = F5ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F5ButtonLabel.LText = value
        End Set
    End Property
    '設置F6按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F6Text() As String
        Get
            F6Text = F6ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F6ButtonLabel.LText = value
        End Set
    End Property
    '設置F7按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F7Text() As String
        Get
            F7Text = F7ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F7ButtonLabel.LText = value
        End Set
    End Property
    '設置F8按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F8Text() As String
        Get
            F8Text = F8ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F8ButtonLabel.LText = value
        End Set
    End Property
    '設置F9按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F9Text() As String
        Get
            F9Text = F9ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F9ButtonLabel.LText = value
        End Set
    End Property
    '設置F10按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F10Text() As String
        Get
            F10Text = F10ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F10ButtonLabel.LText = value
        End Set
    End Property
    '設置F11按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F11Text() As String
        Get
            F11Text = F11ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F11ButtonLabel.LText = value
        End Set
    End Property
    '設置F12按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F12Text() As String
        Get
            F12Text = F12ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F12ButtonLabel.LText = value
        End Set
    End Property
    '設置F13按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F13Text() As String
        Get
            F13Text = F13ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F13ButtonLabel.LText = value
        End Set
    End Property
    '設置F14按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F14Text() As String
        Get
            F14Text = F14ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F14ButtonLabel.LText = value
        End Set
    End Property
    '設置F15按鈕文字
    <System.ComponentModel.DefaultValue("")> _
    Public Property F15Text() As String
        Get
            ' F13 to F15 captions can be set whatever _buttonLength is; only their enabled state,
            ' visibility and size depend on it.
            F15Text = F15ButtonLabel.LText
        End Get
        Set(ByVal value As String)
            F15ButtonLabel.LText = value
        End Set
    End Property
    '--->F1~F15元件增減註解
    '<---F1~F15熱鍵增減註解
    '設置F1按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F1ShortcutKey() As String
        Get
            ' Shortcut text goes to the child's RText, the second text of the same child whose
            ' LText holds the caption; no code here acts on it as a key.
            F1ShortcutKey = F1ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F1ButtonLabel.RText = value
        End Set
    End Property
    '設置F2按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F2ShortcutKey() As String
        Get
            F2ShortcutKey = F2ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F2ButtonLabel.RText = value
        End Set
    End Property
    '設置F3按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F3ShortcutKey() As String
        Get
            F3ShortcutKey = F3ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F3ButtonLabel.RText = value
        End Set
    End Property
    '設置F4按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F4ShortcutKey() As String
        Get
            F4ShortcutKey = F4ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F4ButtonLabel.RText = value
        End Set
    End Property
    '設置F5按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F5ShortcutKey() As String
        Get
            F5ShortcutKey = F5ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F5ButtonLabel.RText = value
        End Set
    End Property
    '設置F6按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F6ShortcutKey() As String
        Get
            F6ShortcutKey = F6ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F6ButtonLabel.RText = value
        End Set
    End Property
    '設置F7按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F7ShortcutKey() As String
        Get
            F7ShortcutKey = F7ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F7ButtonLabel.RText = value
        End Set
    End Property
    '設置F8按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F8ShortcutKey() As String
        Get
            F8ShortcutKey = F8ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F8ButtonLabel.RText = value
        End Set
    End Property
    '設置F9按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F9ShortcutKey() As String
        Get
            F9ShortcutKey = F9ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F9ButtonLabel.RText = value
        End Set
    End Property
    '設置F10按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F10ShortcutKey() As String
        Get
            F10ShortcutKey = F10ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F10ButtonLabel.RText = value
        End Set
    End Property
    '設置F11按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F11ShortcutKey() As String
        Get
            F11ShortcutKey = F11ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F11ButtonLabel.RText = value
        End Set
    End Property
    '設置F12按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F12ShortcutKey() As String
        Get
            F12ShortcutKey = F12ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F12ButtonLabel.RText = value
        End Set
    End Property
    '設置F13按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F13ShortcutKey() As String
        Get
            F13ShortcutKey = F13ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F13ButtonLabel.RText = value
        End Set
    End Property
    '設置F14按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F14ShortcutKey() As String
        Get
            F14ShortcutKey = F14ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F14ButtonLabel.RText = value
        End Set
    End Property
    '設置F15按鈕熱鍵
    <System.ComponentModel.DefaultValue("shortcut key")> _
    Public Property F15ShortcutKey() As String
        Get
            F15ShortcutKey = F15ButtonLabel.RText
        End Get
        Set(ByVal value As String)
            F15ButtonLabel.RText = value
        End Set
    End Property
    '--->F1~F15熱鍵增減註解

    '<---F1~F15是否顯示增減註解
    '設置F1按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F1Enabled() As Boolean
        Get
            ' Reads back the child's own Enabled flag, which can differ from the last value
            ' assigned because the setter may override it.
            F1Enabled = F1ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            ' A button with an empty caption is forced off whatever value is passed; e.g.
            ' F1Enabled = True while F1Text is "" leaves it disabled, and setting F1Text to "Save"
            ' afterwards does not enable it until F1Enabled is assigned again.
            If F1ButtonLabel.LText = "" Then
                F1ButtonLabel.Enabled = False
            Else
                F1ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F2按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F2Enabled() As Boolean
        Get
            F2Enabled = F2ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            ' Same empty-caption rule as F1Enabled; every Enabled setter from F1 to F15 applies it
            ' first.
            If F2ButtonLabel.LText = "" Then
                F2ButtonLabel.Enabled = False
            Else
                F2ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F3按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F3Enabled() As Boolean
        Get
            F3Enabled = F3ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F3ButtonLabel.LText = "" Then
                F3ButtonLabel.Enabled = False
            Else
                F3ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F4按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F4Enabled() As Boolean
        Get
            F4Enabled = F4ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F4ButtonLabel.LText = "" Then
                F4ButtonLabel.Enabled = False
            Else
                F4ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F5按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F5Enabled() As Boolean
        Get
            F5Enabled = F5ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F5ButtonLabel.LText = "" Then
                F5ButtonLabel.Enabled = False
            Else
                F5ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F6按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F6Enabled() As Boolean
        Get
            F6Enabled = F6ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F6ButtonLabel.LText = "" Then
                F6ButtonLabel.Enabled = False
            Else
                F6ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F7按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F7Enabled() As Boolean
        Get
            F7Enabled = F7ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F7ButtonLabel.LText = "" Then
                F7ButtonLabel.Enabled = False
            Else
                F7ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F8按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F8Enabled() As Boolean
        Get
            F8Enabled = F8ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F8ButtonLabel.LText = "" Then
                F8ButtonLabel.Enabled = False
            Else
                F8ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F9按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F9Enabled() As Boolean
        Get
            F9Enabled = F9ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F9ButtonLabel.LText = "" Then
                F9ButtonLabel.Enabled = False
            Else
                F9ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F10按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F10Enabled() As Boolean
        Get
            F10Enabled = F10ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F10ButtonLabel.LText = "" Then
                F10ButtonLabel.Enabled = False
            Else
                F10ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F11按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F11Enabled() As Boolean
        Get
            F11Enabled = F11ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F11ButtonLabel.LText = "" Then
                F11ButtonLabel.Enabled = False
            Else
                F11ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F12按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F12Enabled() As Boolean
        Get
            F12Enabled = F12ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F12ButtonLabel.LText = "" Then
                F12ButtonLabel.Enabled = False
            Else
                F12ButtonLabel.Enabled = value
            End If
        End Set
    End Property
    '設置F13按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F13Enabled() As Boolean
        Get
            ' Reading this property has a side effect: with 12 or fewer buttons it switches F13
            ' off before returning, so a getter call alone can change the child's state.
            If (_buttonLength <= 12) Then
                If (F13ButtonLabel.Enabled = True) Then
                    F13ButtonLabel.Enabled = False
                End If
            End If
            F13Enabled = F13ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            ' The caption check runs before the count check, so an empty caption disables F13 even
            ' when _buttonLength is 15.
            If F13ButtonLabel.LText = "" Then
                F13ButtonLabel.Enabled = False
            Else
                ' The caller's value is honoured only above 12; otherwise F13 stays disabled even
                ' with a caption.
                If (_buttonLength > 12) Then
                    F13ButtonLabel.Enabled = value
                Else
                    F13ButtonLabel.Enabled = False
                End If
            End If
        End Set
    End Property
    '設置F14按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F14Enabled() As Boolean
        Get
            ' Same getter side effect as F13Enabled: with 12 or fewer buttons, reading it disables
            ' F14.
            If (_buttonLength <= 12) Then
                If (F14ButtonLabel.Enabled = True) Then
                    F14ButtonLabel.Enabled = False
                End If
            End If
            F14Enabled = F14ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F14ButtonLabel.LText = "" Then
                F14ButtonLabel.Enabled = False
            Else
                ' As for F13, only a count above 12 lets a captioned F14 be enabled.
                If (_buttonLength > 12) Then
                    F14ButtonLabel.Enabled = value
                Else
                    F14ButtonLabel.Enabled = False
                End If
            End If
        End Set
    End Property
    '設置F15按鈕是否能使用
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F15Enabled() As Boolean
        Get
            ' Same getter side effect as F13Enabled, applied to F15.
            If (_buttonLength <= 12) Then
                If (F15ButtonLabel.Enabled = True) Then
                    F15ButtonLabel.Enabled = False
                End If
            End If
            F15Enabled = F15ButtonLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            If F15ButtonLabel.LText = "" Then
                F15ButtonLabel.Enabled = False
            Else
                ' As for F13, only a count above 12 lets a captioned F15 be enabled.
                If (_buttonLength > 12) Then
                    F15ButtonLabel.Enabled = value
                Else
                    F15ButtonLabel.Enabled = False
                End If
            End If
        End Set
    End Property

    '設置F1按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F1Visible() As Boolean
        Get
            ' Plain pass-through; F1 to F12 visibility is tied neither to _buttonLength nor to the
            ' caption.
            F1Visible = F1ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F1ButtonLabel.Visible = value
        End Set
    End Property
    '設置F2按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F2Visible() As Boolean
        Get
            F2Visible = F2ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F2ButtonLabel.Visible = value
        End Set
    End Property
    '設置F3按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F3Visible() As Boolean
        Get
            F3Visible = F3ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F3ButtonLabel.Visible = value
        End Set
    End Property
    '設置F4按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F4Visible() As Boolean
        Get
            F4Visible = F4ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F4ButtonLabel.Visible = value
        End Set
    End Property
    '設置F5按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F5Visible() As Boolean
        Get
            F5Visible = F5ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F5ButtonLabel.Visible = value
        End Set
    End Property
    '設置F6按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F6Visible() As Boolean
        Get
            F6Visible = F6ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F6ButtonLabel.Visible = value
        End Set
    End Property
    '設置F7按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F7Visible() As Boolean
        Get
            F7Visible = F7ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F7ButtonLabel.Visible = value
        End Set
    End Property
    '設置F8按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F8Visible() As Boolean
        Get
            F8Visible = F8ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F8ButtonLabel.Visible = value
        End Set
    End Property
    '設置F9按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F9Visible() As Boolean
        Get
            F9Visible = F9ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F9ButtonLabel.Visible = value
        End Set
    End Property
    '設置F10按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F10Visible() As Boolean
        Get
            F10Visible = F10ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F10ButtonLabel.Visible = value
        End Set
    End Property
    '設置F11按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F11Visible() As Boolean
        Get
            F11Visible = F11ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F11ButtonLabel.Visible = value
        End Set
    End Property
    '設置F12按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F12Visible() As Boolean
        Get
            F12Visible = F12ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            F12ButtonLabel.Visible = value
        End Set
    End Property
    '設置F13按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F13Visible() As Boolean
        Get
            ' The getter hides F13 only while it is still Enabled; an F13 that is already disabled
            ' keeps its current Visible value, so with 12 or fewer buttons this can return True
            ' for a disabled F13.
            If (_buttonLength <= 12) Then
                If (F13ButtonLabel.Enabled = True) Then
                    F13ButtonLabel.Visible = False
                End If
            End If
            F13Visible = F13ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the Enabled setter this ignores the caption; with 12 or fewer buttons F13 is
            ' hidden whatever is passed.
            If (_buttonLength > 12) Then
                F13ButtonLabel.Visible = value
            Else
                F13ButtonLabel.Visible = False
            End If
        End Set
    End Property
    '設置F14按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F14Visible() As Boolean
        Get
            ' Same rule as F13Visible: the getter hides F14 only when the count is 12 or less and
            ' F14 is still Enabled.
            If (_buttonLength <= 12) Then
                If (F14ButtonLabel.Enabled = True) Then
                    F14ButtonLabel.Visible = False
                End If
            End If
            F14Visible = F14ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            ' With 12 or fewer buttons F14 is hidden whatever is passed.
            If (_buttonLength > 12) Then
                F14ButtonLabel.Visible = value
            Else
                F14ButtonLabel.Visible = False
            End If
        End Set
    End Property
    '設置F15按鈕是否可見
    <System.ComponentModel.DefaultValue(True)> _
    Public Property F15Visible() As Boolean
        Get
            ' Same rule as F13Visible: the getter hides F15 only when the count is 12 or less and
            ' F15 is still Enabled.
            If (_buttonLength <= 12) Then
                If (F15ButtonLabel.Enabled = True) Then
                    F15ButtonLabel.Visible = False
                End If
            End If
            F15Visible = F15ButtonLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            ' With 12 or fewer buttons F15 is hidden whatever is passed.
            If (_buttonLength > 12) Then
                F15ButtonLabel.Visible = value
            Else
                F15ButtonLabel.Visible = False
            End If
        End Set
    End Property
    '--->F1~F15是否顯示增減註解

    Public Event ControlClick(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Passes the clicked child as sender rather than this control, so ControlClick handlers can
    ''' tell the buttons apart by the sender, for example by its Name.
    ''' </summary>
    Private Sub OnControlClick(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ControlClick(sender, e)
    End Sub

    ''' <summary>
    ''' Order matters: InitializeComponent creates the children, then the width is captured and the
    ''' flag set, and only after that are MouseMove handlers attached to the children.
    ''' </summary>
    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        _baseWidth = Me.Width
        ' From here on Control_Resize lays out the grid; the constructor does no layout itself, so
        ' the grid is first arranged on the next Resize after construction.
        _initializedComponentFlag = True

        Dim objControl As Control
        ' Only direct children in Controls get the handler; controls nested inside a child, and
        ' children added after construction, do not forward MouseMove.
        For Each objControl In Controls
            AddHandler objControl.MouseMove, AddressOf Controls_MouseMove
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from ClientSize on every Resize: column widths, then each Left from its
    ''' left neighbour, then row heights, then each Top from the row above, so every step uses sizes
    ''' set by the step before.
    ''' </summary>
    Private Sub Control_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If _initializedComponentFlag Then
            Dim Host As Control
            ' sender is this control itself, since only MyBase.Resize is handled here.
            Host = sender
            Dim ClientSize As New Size
            ClientSize = Host.ClientSize

            If (_buttonLength = 15) Then
                ' The "/" gives a Double that Int floors; five columns share the width but only
                ' three 1-px gaps are subtracted, e.g. ClientSize.Width 403 gives Int(400 / 5) =
                ' 80 per column, and the fifth column is trimmed below.
                F1ButtonLabel.Width = CInt(Int((ClientSize.Width - 3) / 5))
            Else
                ' Four columns with three 1-px gaps; e.g. width 403 gives Int(400 / 4) = 100, so
                ' columns start at F1.Left, +101, +202 and +303, and flooring can leave up to 3 px
                ' unused on the right.
                F1ButtonLabel.Width = CInt(Int((ClientSize.Width - 3) / 4))
            End If
            ' Every other button copies F1's width, so all columns are equal.
            F2ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F3ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F4ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F5ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F6ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F7ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F8ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F9ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F10ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F11ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            F12ButtonLabel.Width = CInt(F1ButtonLabel.Width)
            If (_buttonLength = 15) Then
                ' The fifth column is 1 px narrower to make up for the fourth gap not counted
                ' above: with width 403 and F1.Left 0, F13 to F15 start at 324, and width 79 ends
                ' them at 403 instead of 404.
                F13ButtonLabel.Width = CInt(F1ButtonLabel.Width - 1)
                F14ButtonLabel.Width = CInt(F1ButtonLabel.Width - 1)
                F15ButtonLabel.Width = CInt(F1ButtonLabel.Width - 1)
            Else
                ' With any count other than 15 the extra buttons are shrunk to zero rather than
                ' hidden, so their Visible value is left as it is.
                F13ButtonLabel.Width = 0
                F14ButtonLabel.Width = 0
                F15ButtonLabel.Width = 0
            End If

            ' Only columns 2 to 4 get a Left; F1, F5 and F9 keep their current Left, so the first
            ' column is wherever they already sit, and the rows line up only if those three share
            ' one Left.
            F2ButtonLabel.Left = CInt(F1ButtonLabel.Left + F1ButtonLabel.Width + 1)
            F3ButtonLabel.Left = CInt(F2ButtonLabel.Left + F2ButtonLabel.Width + 1)
            F4ButtonLabel.Left = CInt(F3ButtonLabel.Left + F3ButtonLabel.Width + 1)
            ' F6 to F8 and F10 to F12 take their Left from the first-row buttons, so rows two and
            ' three follow row one's column positions.
            F6ButtonLabel.Left = CInt(F1ButtonLabel.Left + F1ButtonLabel.Width + 1)
            F7ButtonLabel.Left = CInt(F2ButtonLabel.Left + F2ButtonLabel.Width + 1)
            F8ButtonLabel.Left = CInt(F3ButtonLabel.Left + F3ButtonLabel.Width + 1)
            F10ButtonLabel.Left = CInt(F1ButtonLabel.Left + F1ButtonLabel.Width + 1)
            F11ButtonLabel.Left = CInt(F2ButtonLabel.Left + F2ButtonLabel.Width + 1)
            F12ButtonLabel.Left = CInt(F3ButtonLabel.Left + F3ButtonLabel.Width + 1)
            ' F13 to F15 all go one gap right of F12, in the fifth column; at zero width they
            ' still sit there.
            F13ButtonLabel.Left = CInt(F12ButtonLabel.Left + F12ButtonLabel.Width + 1)
            F14ButtonLabel.Left = CInt(F12ButtonLabel.Left + F12ButtonLabel.Width + 1)
            F15ButtonLabel.Left = CInt(F12ButtonLabel.Left + F12ButtonLabel.Width + 1)

            ' Three rows with two 1-px gaps; e.g. ClientSize.Height 92 gives Int(90 / 3) = 30, so
            ' rows start at F1.Top, +31 and +62.
            F1ButtonLabel.Height = CInt(Int((ClientSize.Height - 2) / 3))
            F2ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F3ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F4ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F5ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F6ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F7ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F8ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F9ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F10ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F11ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            F12ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            If (_buttonLength = 15) Then
                ' F13 to F15 get a row height only with 15 buttons; otherwise they are zero high
                ' as well as zero wide.
                F13ButtonLabel.Height = CInt(F1ButtonLabel.Height)
                F14ButtonLabel.Height = CInt(F1ButtonLabel.Height)
                F15ButtonLabel.Height = CInt(F1ButtonLabel.Height)
            Else
                F13ButtonLabel.Height = 0
                F14ButtonLabel.Height = 0
                F15ButtonLabel.Height = 0
            End If

            ' Row two is placed below F1 and row three below F5, so F1's Top fixes the whole grid
            ' vertically.
            F5ButtonLabel.Top = CInt(F1ButtonLabel.Top + F1ButtonLabel.Height + 1)
            F6ButtonLabel.Top = CInt(F1ButtonLabel.Top + F1ButtonLabel.Height + 1)
            F7ButtonLabel.Top = CInt(F1ButtonLabel.Top + F1ButtonLabel.Height + 1)
            F8ButtonLabel.Top = CInt(F1ButtonLabel.Top + F1ButtonLabel.Height + 1)
            F9ButtonLabel.Top = CInt(F5ButtonLabel.Top + F5ButtonLabel.Height + 1)
            F10ButtonLabel.Top = CInt(F5ButtonLabel.Top + F5ButtonLabel.Height + 1)
            F11ButtonLabel.Top = CInt(F5ButtonLabel.Top + F5ButtonLabel.Height + 1)
            F12ButtonLabel.Top = CInt(F5ButtonLabel.Top + F5ButtonLabel.Height + 1)
            ' F13 keeps its current Top, so it sits in row one only if it already shares F1's Top;
            ' F14 joins row two beside F8 and F15 joins row three beside F12.
            F14ButtonLabel.Top = CInt(F8ButtonLabel.Top)
            F15ButtonLabel.Top = CInt(F12ButtonLabel.Top)
        End If
    End Sub

    ''' <summary>
    ''' Clicks from all 15 children arrive here and, unless filtered below, are passed on through
    ''' OnControlClick.
    ''' </summary>
    Private Sub FButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1ButtonLabel.Click, F2ButtonLabel.Click, F3ButtonLabel.Click, F4ButtonLabel.Click, F5ButtonLabel.Click, F6ButtonLabel.Click, F7ButtonLabel.Click, F8ButtonLabel.Click, F9ButtonLabel.Click, F10ButtonLabel.Click, F11ButtonLabel.Click, F12ButtonLabel.Click, F13ButtonLabel.Click, F14ButtonLabel.Click, F15ButtonLabel.Click
        ' F13 to F15 clicks are dropped only when exactly 12 buttons are in use; any other count,
        ' including values below 12, forwards every click.
        If (_buttonLength = 12) Then
            ' The filter matches the child's Name, so renaming any of these three controls would
            ' let its clicks through.
            Select Case CType(sender, Control).Name
                ' Empty cases swallow the click for these three names.
                Case "F13ButtonLabel"
                Case "F14ButtonLabel"
                Case "F15ButtonLabel"
                Case Else
                    OnControlClick(sender, e)
            End Select
        Else
            OnControlClick(sender, e)
        End If
    End Sub

    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Raises this control's MouseMove with the child's own event args, so e.X and e.Y are
        ' relative to the child under the mouse, not to this control; e.g. a point 5 px into F2
        ' reports X = 5.
        Me.OnMouseMove(e)
    End Sub

End Class
