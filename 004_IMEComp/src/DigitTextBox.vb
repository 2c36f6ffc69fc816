' A numeric input control that wraps an inner text box, filters what is typed or pasted against a
' set of allowed characters, and reformats the text with a format string when focus leaves or a
' commit key is pressed. Key presses such as Enter, Tab, Escape and a period are reported as
' events. TextChanged reverts any edit containing a disallowed character to the last accepted
' text, and raises ValueChanged while ChangeValueOn is set. GetOnlyDigit and GetFormat are shared
' by the key handlers, the Leave handler and the Value setter, all driven by the _allowString and
' _format fields. Resize and the Value setter do nothing until New has run InitializeComponent and
' set the flag.
Imports System.Text.RegularExpressions

Public Class DigitTextBox

    ''' <summary>
    ''' Set at the end of New; Resize and the Value setter check it so they leave InputTextBox alone
    ''' until InitializeComponent has run.
    ''' </summary>
    Private _initializedComponentFlag As Boolean

    Private _value As Double = 0
    ''' <summary>
    ''' Set by KeyPress when Enter, Tab, the period or 'i' commits an empty box, and cleared when it
    ''' commits non-empty text; Escape leaves it unchanged.
    ''' </summary>
    Private _isNull As Boolean = False
    ''' <summary>
    ''' Read by GetFormat; the values "0-" and "#-#" and any value starting with a space select
    ''' special branches there, anything else is a numeric format string.
    ''' </summary>
    Private _format As String = "#"
    Private _regex As String = "^-*[.0-9]+$"
    ''' <summary>
    ''' Characters GetOnlyDigit keeps and TextChanged accepts; when '.' is missing from it, the
    ''' period becomes a commit key in KeyPress and KeyDown.
    ''' </summary>
    Private _allowString As String = "0123456789."
    Private _figure As String = "0"
    Private _changeValueOn As Boolean = True

    ''' <summary>
    ''' PressEnter, PressTab, PressPeriod and PressEscape come from the key handlers, PressTouch
    ''' from Ctrl+Shift+Packet, and ValueChanged from TextChanged.
    ''' </summary>
    Public Event PressEnter()
    Public Event PressTab()
    Public Event PressPeriod()
    Public Event PressTouch()
    Public Event PressEscape()
    Public Event ValueChanged()

    Public Sub SelectAll()
        '入力テキストの全選択
        If Me.InputTextBox.InvokeRequired Then
            Me.InputTextBox.Invoke(New MethodInvoker(AddressOf SelectAll))
        Else
            Me.InputTextBox.SelectAll()
        End If
    End Sub

    Public Sub New()

        Me.InitializeComponent()

        Me._initializedComponentFlag = True
    End Sub

    Private Sub Control_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Resize can be raised while InitializeComponent is still building the control, so the
        ' width sync waits for the flag set in New.
        If Me._initializedComponentFlag Then
            Me.InputTextBox.Width = Me.Width
        End If
    End Sub

    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles InputTextBox.MouseMove
        ' Forwards mouse movement over the inner text box so handlers attached to this control
        ' also see it.
        Me.OnMouseMove(e)
    End Sub

    Private Sub InputTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputTextBox.Enter
        '入力されているテキストをすべて選択状態にする
        Me.InputTextBox.SelectionStart = 0
        Me.InputTextBox.SelectionLength = Me.InputTextBox.TextLength
    End Sub

    ''' <summary>
    ''' Leaving reformats the text but, unlike a commit key, neither updates IsNull nor raises a key
    ''' event.
    ''' </summary>
    Private Sub InputTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputTextBox.Leave
        ''# ok
        '入力されたテキストに書式を設定する
        Me.InputTextBox.Text = Me.GetFormat(Me.InputTextBox.Text, Me._format)
    End Sub

    ''' <summary>
    ''' Commit keys are Enter, Tab, Escape, 'i', and '.' when _allowString lacks it; they are
    ''' swallowed so they never reach the text. Every commit except Escape records IsNull, reformats
    ''' through GetFormat, moves the caret to the end and raises the event for its key; 'i' gets the
    ''' same processing but raises no event. Other characters pass through and are checked in
    ''' TextChanged.
    ''' </summary>
    Private Sub InputTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InputTextBox.KeyPress
        ''# ok

        Dim selectedString As String

        'Enterキー、ESCキー、(TABキー)が押された時の処理
        If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = Chr(Keys.Escape) OrElse e.KeyChar = Chr(Keys.Tab) OrElse (e.KeyChar = "." AndAlso Me._allowString.IndexOf(".") < 0) OrElse e.KeyChar = "i" Then

            e.Handled = True
            If Not e.KeyChar = Chr(Keys.Escape) Then

                ' Emptiness is checked before reformatting, because GetFormat can turn some
                ' non-empty input into an empty string.
                If Me.InputTextBox.Text = "" Then
                    Me._isNull = True
                Else
                    Me._isNull = False
                End If

                '標準ではENTERキーを押されても選択は解除されないので内部で保持しておく
                selectedString = Me.InputTextBox.SelectedText

                '入力データは解析して 書式：_formatの形にする
                Me.InputTextBox.Text = Me.GetFormat(Me.InputTextBox.Text, Me._format)

                '強制的に最後尾へキャレットを移動する
                Me.InputTextBox.SelectionStart = Me.InputTextBox.Text.Length

                If e.KeyChar = Chr(Keys.Enter) Then
                    '選択状態が変わっていなければ選択状態にしておく
                    If selectedString = Me.InputTextBox.Text Then
                        ' selectedString was read before the text was replaced; if the whole box
                        ' was selected and formatting left it unchanged, e.g. '12' with format
                        ' '#', the selection lost by the caret move is restored.
                        Me.InputTextBox.SelectAll()
                    End If
                    RaiseEvent PressEnter()
                ElseIf e.KeyChar = Chr(Keys.Tab) Then
                    RaiseEvent PressTab()
                ElseIf e.KeyChar = "." Then
                    RaiseEvent PressPeriod()
                End If

            Else
                RaiseEvent PressEscape()
            End If

            Return
        End If
    End Sub

    ''' <summary>
    ''' Shares the KeyDown event with InputTextBox_KeyDown; only Ctrl+Shift with the Packet key
    ''' raises PressTouch.
    ''' </summary>
    Protected Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles InputTextBox.KeyDown
        ''# ok

        If e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.Packet Then
            RaiseEvent PressTouch()
        End If
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ''# ok

        'ProcessDialogKeyメソッドをオーバーライドし、
        'キー情報をコントロールの外に送る
        'ここで、falseを返すものだけKeyEventが発生する
        '但し、ここで、Escキーを送ってしまうと、イベントが発生する動作が出
        '来なくなるので、必要に応じて外に送らないキーも考慮する必要はある
        If (keyData And Keys.KeyCode) = Keys.Tab Then
            ' Masking with Keys.KeyCode strips modifiers, so Tab, Shift+Tab and Ctrl+Tab all
            ' return False here instead of moving focus, leaving the key to the text box's own key
            ' events where KeyPress raises PressTab.
            Return False
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub InputTextBox_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles InputTextBox.PreviewKeyDown
        ''# ok

        'Tabキー、Shift+Tabキー、方向キーが押されたことをフォームに知らせる
        If e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.PageUp OrElse _
            e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.PageDown OrElse e.KeyCode = Keys.Left OrElse _
            e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Tab Then

        End If
    End Sub

    ''' <summary>
    ''' When '.' is not allowed, the numeric-pad Decimal key and the main period key raise PressTab
    ''' and set SuppressKeyPress, so KeyPress never receives them and PressPeriod is not raised for
    ''' these keys.
    ''' </summary>
    Private Sub InputTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles InputTextBox.KeyDown
        ''# ok

        If (e.KeyCode = Keys.Decimal OrElse e.KeyCode = Keys.OemPeriod) AndAlso _allowString.IndexOf(".") < 0 Then
            RaiseEvent PressTab()
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub InputTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputTextBox.TextChanged
        ''# ok

        '入力文字が正しいかをチェックし、違っていれば以前の状態に戻す
        '単純に正規表現でチェックするとコピー＆ペーストが正しく動作せず、
        'カーソル位置もおかしくなる
        'なので、直前に内部保持しておいたテキストとキャレット位置に戻す

        Dim text As String
        Dim selectionEnd As Integer
        Dim selection As String

        ' Static locals keep their values between calls; check blocks re-entry, because assigning
        ' beforeText below raises TextChanged again from inside this handler.
        Static check As Boolean = True
        Static beforeText As String = ""
        Static beforeSelectionEnd As Integer = 0

        If check Then
            check = False

            text = Me.InputTextBox.Text
            selectionEnd = Me.InputTextBox.SelectionStart + Me.InputTextBox.SelectionLength
            selection = Nothing

            If text <> "" Then
                ' GetOnlyDigit returns Nothing when nothing is kept, and VB compares Nothing as an
                ' empty string, so 'abc' differs from its result and is reverted, while '12' with
                ' the default allowed set matches and stays.
                selection = Me.GetOnlyDigit(text, Me._allowString)
                If text <> selection Then
                    Me.InputTextBox.Text = beforeText
                    ' Puts the caret back where the last accepted selection ended, so a rejected
                    ' paste does not move it.
                    Me.InputTextBox.SelectionStart = beforeSelectionEnd
                End If
            End If

            ' Recorded after any revert, so the next rejection returns to the last accepted state;
            ' an empty box is always accepted.
            beforeText = Me.InputTextBox.Text
            beforeSelectionEnd = Me.InputTextBox.SelectionStart + Me.InputTextBox.SelectionLength

            check = True
        End If

        ' Raised on every call, including the nested one caused by a revert, so a rejected edit
        ' raises ValueChanged twice while ChangeValueOn is True.
        If _changeValueOn Then
            RaiseEvent ValueChanged()
        End If
    End Sub

    ''' <summary>
    ''' Keeps, in order, each character of text that occurs anywhere in digit, e.g. '1a2.3' with
    ''' '0123456789.' gives '12.3'. Returns Nothing for Nothing or empty text and when no character
    ''' is kept.
    ''' </summary>
    Protected Function GetOnlyDigit(ByVal text As String, ByVal digit As String) As String
        ''# ok
        Dim number As String = Nothing

        Try
            Dim i As Integer
            Dim tmpChar As String = Nothing
            If Not text Is Nothing AndAlso 0 < text.Length Then
                For i = 0 To text.Length - 1
                    tmpChar = text.Substring(i, 1)
                    If 0 <= digit.IndexOf(tmpChar) Then
                        number = number & tmpChar
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

        Return number
    End Function

    ''' <summary>
    ''' Picks a branch from the _format field: '0-' and '#-#' keep the text as entered, a leading
    ''' space formats numbers with the rest of the string, and anything else parses and formats
    ''' numerically.
    ''' </summary>
    Protected Function GetFormat(ByVal text As String, ByVal format As String) As String
        ''# ok
        '入力されたテキストに書式を設定して返す（テキストを変える関数）
        '符号を後ろにする場合は、フォーマットを"(X)#-#"にして、
        '符号マイナス記号を"-"以外の文字にする
        Dim formatValue As String = Nothing

        Try
            Dim numValue As Double
            If Not _format Is Nothing AndAlso _format = "0-" Then  'overload new method
                If Not text Is Nothing AndAlso 0 < text.Length Then
                    If text.Substring(0, 1) = "(" Then
                        formatValue = text
                    Else
                        ' Under '0-', text starting with '(' is kept as is, and text of 9 or more
                        ' characters not starting with '0' gets a '0' prefix, e.g. '123456789'
                        ' becomes '0123456789' while '12345678' is unchanged.
                        If 9 <= text.Length AndAlso text.Substring(0, 1) <> "0" Then  'ltrim0 exclusion
                            formatValue = "0" & text
                        Else
                            formatValue = text  'no zero
                        End If
                    End If
                Else
                    formatValue = ""
                End If

            ElseIf Not _format Is Nothing AndAlso _format = "#-#" Then  'overload new method
                If Not text Is Nothing AndAlso 0 < text.Length Then
                    formatValue = text
                Else
                    formatValue = ""
                End If

                '先頭スペースが含まれている場合は文字書式
            ElseIf Not _format Is Nothing AndAlso 0 < _format.Length AndAlso _format.Substring(0, 1) = " " Then
                ' Empty text or a value equal to zero gives an empty string; a '+' anywhere is
                ' removed before parsing and appended after, e.g. '1200+' with ' #,##0' gives
                ' '1,200+'.
                If Not text Is Nothing AndAlso Not 0 = text.Length AndAlso Not text = "0" AndAlso Not CType(text, Double) = 0 Then
                    If 0 <= text.IndexOf("+") Then
                        formatValue = Double.Parse(text.Replace("+", "")).ToString(_format.Substring(1)) & "+"
                    Else
                        formatValue = Double.Parse(text).ToString(_format.Substring(1))
                    End If
                Else
                    formatValue = ""
                End If
            Else
                numValue = 0
                ' Text that TryParse rejects becomes empty; otherwise the number is formatted,
                ' e.g. '12.6' with '#' gives '13'.
                If Not text Is Nothing AndAlso 0 < text.Length AndAlso Double.TryParse(text, numValue) Then
                    formatValue = numValue.ToString(_format)
                Else
                    formatValue = ""
                End If
            End If
        Catch ex As Exception
            ' Any exception in the branches, e.g. CType failing on non-numeric text in the
            ' leading-space branch, yields zero formatted with the format argument; with '#' that
            ' is an empty string.
            formatValue = Double.Parse("0").ToString(format)
        End Try

        Return formatValue
    End Function

    '↓コントロールのプロパティとして利用できる
    <System.ComponentModel.DefaultValue("Text")> _
    Public Overloads Property Value() As String
        Get
            ' Returns the raw displayed text, not a parsed number.
            Return Me.InputTextBox.Text
        End Get
        Set(ByVal Value As String)
            ' Assignments made before New finishes are dropped.
            If Not Me._initializedComponentFlag Then
                Return
            End If

            Dim stringValue, numberValue As String

            Me.InputTextBox.Clear()
            If Not Value Is Nothing AndAlso 0 < Value.Length Then
                stringValue = Me.GetOnlyDigit(Value, Me._allowString)
                Dim number As Double = 0
                ' TryParse checks the unfiltered Value but the filtered stringValue is what gets
                ' shown; with the default allowed set, '-5' parses, filters to '5' and shows '5',
                ' while 'abc1' fails to parse and shows the filtered '1'.
                If Double.TryParse(Value, number) Then
                    numberValue = Me.GetFormat(stringValue, Me._format)
                    ' Clear and AppendText raise TextChanged, so setting Value also raises
                    ' ValueChanged while ChangeValueOn is True.
                    Me.InputTextBox.AppendText(numberValue)
                Else
                    If Not stringValue Is Nothing AndAlso 0 < stringValue.Length Then
                        Me.InputTextBox.AppendText(stringValue)
                    End If
                End If
                ' Selects everything so the next keystroke replaces it; a Nothing or empty Value
                ' leaves the box cleared.
                Me.InputTextBox.SelectAll()
            End If
        End Set
    End Property
    <System.ComponentModel.DefaultValue(False)> _
    Public ReadOnly Property IsNull() As Boolean
        Get
            ' Reflects only the last commit in KeyPress; typing, Leave and the Value setter do not
            ' update it.
            Return Me._isNull
        End Get
    End Property
    <System.ComponentModel.DefaultValue(18)> _
    Public Property TextFontSize() As Single
        Get
            Return Me.InputTextBox.Font.Size
        End Get
        Set(ByVal Value As Single)
            ' A Font's size cannot be changed in place, so a new one is built keeping the family
            ' and style.
            Me.InputTextBox.Font = New System.Drawing.Font(Me.InputTextBox.Font.FontFamily, Value, Me.InputTextBox.Font.Style)
        End Set
    End Property
    <System.ComponentModel.DefaultValue("#")> _
    Public Property ToolTipCaption() As String
        Get
            Return Me.ToolTip1.GetToolTip(Me.InputTextBox)
        End Get
        Set(ByVal Value As String)
            Me.ToolTip1.SetToolTip(Me.InputTextBox, Value)
        End Set
    End Property
    <System.ComponentModel.DefaultValue("#")> _
    Public Property Format() As String
        Get
            Return Me._format
        End Get
        Set(ByVal value As String)
            ' Takes effect on the next GetFormat call; text already shown is not reformatted.
            Me._format = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("1234567890")> _
    Public Property AllowString() As String
        Get
            Return Me._allowString
        End Get
        Set(ByVal value As String)
            ' Text already shown is not re-filtered; only later edits are checked against the new
            ' set.
            Me._allowString = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("0")> _
    Public Property Figure() As String
        Get
            Return Me._figure
        End Get
        Set(ByVal value As String)
            Dim i As Integer
            Dim tmpChar As String = Nothing
            Dim number As String = Nothing
            ' number grows only while the pattern still matches, and after one digit neither a
            ' second digit nor a '.' matches, so number ends as the first digit found.
            If 0 < value.Length Then
                For i = 0 To value.Length - 1
                    tmpChar = value.Substring(i, 1)
                    If Regex.IsMatch(number & tmpChar, "^[0-9]{1}(\.[0-9]{1})?$") Then
                        number = number & tmpChar
                    End If
                Next
            End If
            ' number only decides acceptance; value itself is stored unchanged when it holds any
            ' digit, e.g. '2.5' is stored as '2.5' while 'ab' or '' becomes '0'.
            If number Is Nothing OrElse 0 = number.Length Then
                value = "0"
            End If
            Me._figure = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(1)> _
    Public Property SelectionLength() As Integer
        Get
            Return Me.InputTextBox.SelectionLength
        End Get
        Set(ByVal Value As Integer)
            Me.InputTextBox.SelectionLength = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(HorizontalAlignment.Left)> _
    Public Property TextAlign() As HorizontalAlignment
        Get
            Return Me.InputTextBox.TextAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            Me.InputTextBox.TextAlign = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ChangeValueOn() As Boolean
        Get
            Return _changeValueOn
        End Get
        Set(ByVal value As Boolean)
            ' When False, TextChanged still reverts disallowed edits but raises no ValueChanged.
            _changeValueOn = value
        End Set
    End Property

End Class
