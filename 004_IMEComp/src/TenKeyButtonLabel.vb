' A user control that draws a 3x4 on-screen numeric keypad of label buttons: 7-8-9, 4-5-6 and
' 1-2-3 in the upper rows, and 0, BS and Enter in the bottom row. A click sends the matching
' keystroke through WindowsOpe and then raises ControlClick. Control_Resize places every button
' from the client size, with 6-pixel gaps between buttons. The ButtonWidth and ButtonHeight
' setters only change ClientSize and rely on that Resize handler to do the layout. MouseMove from
' each child button is re-raised as the control's own MouseMove.
Imports System.ComponentModel

Public Class TenKeyButtonLabel

    ''' <summary>
    ''' Stays False until the constructor has run InitializeComponent, so resizes fired during
    ''' designer initialization skip the layout code.
    ''' </summary>
    Private _initializedComponentFlag As Boolean
    Private _baseWidth As Integer = 0

#Region "デザイン時プロパティの設定"

    ''' <summary>
    ''' The setter sizes the client area for three buttons plus two 6-pixel gaps: 88 gives a width
    ''' of 276, and Resize then computes (276-12)/3 = 88 back.
    ''' </summary>
    <DefaultValue(88)> _
    Public Property ButtonWidth() As Integer
        Get
            Dim ret As Integer

            ret = Me.ButtonLabelD0.Width

            Return ret
        End Get
        Set(ByVal Value As Integer)
            Me.ClientSize = New System.Drawing.Size(Value * 3 + 12, Me.ClientSize.Height)
        End Set
    End Property

    ''' <summary>
    ''' The height covers four rows plus three 6-pixel gaps: 88 gives 370, and (370-18)/4 = 88.
    ''' </summary>
    <DefaultValue(88)> _
    Public Property ButtonHeight() As Integer
        Get
            Dim ret As Integer

            ret = Me.ButtonLabelD0.Height

            Return ret
        End Get
        Set(ByVal Value As Integer)
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Value * 4 + 18)
        End Set
    End Property

#End Region

#Region "イベントの定義"
    '子コントロールがクリックされた時のデリゲートとイベント定義
    '※ニーズに合わせて任意の引数を定義
    Public Delegate Sub ControlClickEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ControlClick As ControlClickEventHandler

    '子コントロールがクリックされたとき、ControlClickイベントを
    '発生するメソッド
    Private Sub OnControlClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ControlClick(sender, e)
    End Sub

#End Region

    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        _baseWidth = Me.Width

        _initializedComponentFlag = True
        ' Only the control's direct children get the forwarding handler.
        For Each ctrl As System.Windows.Forms.Control In Me.Controls
            AddHandler ctrl.MouseMove, AddressOf Controls_MouseMove
        Next

    End Sub


    Private Sub Control_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'コンストラクタの後でMeオブジェクトをサイズ変更すると
        'コンポーネントの初期化が完了する前にサイズ変更処理が
        'イベントが行われれてします。
        '_initializedComponentFlagを使用して、この場合の動作が
        'コンポーネントの初期化が完了する前に、実行されないよう
        'に制御する
        If _initializedComponentFlag Then

            Dim c As Control = CType(sender, Control)
            ' CInt rounds half to even, so a client width of 280 gives x = 89.33 and buttons 89
            ' pixels wide.
            Dim x As Double = (c.ClientSize.Width - 12) / 3
            Dim y As Double = (c.ClientSize.Height - 18) / 4

            '新しいサイズを使用して成分を再配置する
            Me.ButtonLabelD0.Width = CInt(x)
            Me.ButtonLabelD1.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelD2.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelD3.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelD4.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelD5.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelD6.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelD7.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelD8.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelD9.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelBS.Width = Me.ButtonLabelD0.Width
            Me.ButtonLabelEnter.Width = Me.ButtonLabelD0.Width

            ' The columns start at 0, at width+6 and at 2*(width+6). With 88-pixel buttons these
            ' are 0, 94 and 188.
            Me.ButtonLabelD1.Left = 0
            Me.ButtonLabelD2.Left = Me.ButtonLabelD1.Width + 6
            Me.ButtonLabelD3.Left = Me.ButtonLabelD2.Left + Me.ButtonLabelD2.Width + 6
            Me.ButtonLabelD4.Left = 0
            Me.ButtonLabelD5.Left = Me.ButtonLabelD2.Left
            Me.ButtonLabelD6.Left = Me.ButtonLabelD3.Left
            Me.ButtonLabelD7.Left = 0
            Me.ButtonLabelD8.Left = Me.ButtonLabelD2.Left
            Me.ButtonLabelD9.Left = Me.ButtonLabelD3.Left
            Me.ButtonLabelD0.Left = 0
            Me.ButtonLabelBS.Left = Me.ButtonLabelD2.Left
            Me.ButtonLabelEnter.Left = Me.ButtonLabelD3.Left

            Me.ButtonLabelD0.Height = CInt(y)
            Me.ButtonLabelD1.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelD2.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelD3.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelD4.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelD5.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelD6.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelD7.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelD8.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelD9.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelBS.Height = Me.ButtonLabelD0.Height
            Me.ButtonLabelEnter.Height = Me.ButtonLabelD0.Height

            ' Rows run from top to bottom as 7-8-9, 4-5-6, 1-2-3 and then 0-BS-Enter. With
            ' 88-pixel buttons the rows start at 0, 94, 188 and 282.
            Me.ButtonLabelD7.Top = 0
            Me.ButtonLabelD8.Top = Me.ButtonLabelD7.Top
            Me.ButtonLabelD9.Top = Me.ButtonLabelD7.Top

            Me.ButtonLabelD4.Top = Me.ButtonLabelD7.Height + 6
            Me.ButtonLabelD5.Top = Me.ButtonLabelD4.Top
            Me.ButtonLabelD6.Top = Me.ButtonLabelD4.Top
            Me.ButtonLabelD1.Top = Me.ButtonLabelD4.Top + Me.ButtonLabelD4.Height + 6
            Me.ButtonLabelD2.Top = Me.ButtonLabelD1.Top
            Me.ButtonLabelD3.Top = Me.ButtonLabelD1.Top
            Me.ButtonLabelD0.Top = Me.ButtonLabelD1.Top + Me.ButtonLabelD1.Height + 6
            Me.ButtonLabelBS.Top = Me.ButtonLabelD0.Top
            Me.ButtonLabelEnter.Top = Me.ButtonLabelD0.Top


        End If

    End Sub

    Private Sub ButtonLabel10key1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabelD7.Click, ButtonLabelD9.Click, ButtonLabelD8.Click, ButtonLabelD6.Click, ButtonLabelD5.Click, ButtonLabelD4.Click, ButtonLabelD3.Click, ButtonLabelD2.Click, ButtonLabelD1.Click, ButtonLabelD0.Click
        Dim _para As Integer
        ' Substring(12) drops the 12-character prefix "ButtonLabelD", so each digit button's name
        ' must keep that prefix followed by its digit.
        Dim _name As String = CType(sender, System.Windows.Forms.Control).Name.Substring(12)

        ' ButtonLabelD0, and any name that matches no case, sends the code for "0".
        _para = Asc("0")
        Select Case _name
            Case "1"
                _para = Asc("1")
            Case "2"
                _para = Asc("2")
            Case "3"
                _para = Asc("3")
            Case "4"
                _para = Asc("4")
            Case "5"
                _para = Asc("5")
            Case "6"
                _para = Asc("6")
            Case "7"
                _para = Asc("7")
            Case "8"
                _para = Asc("8")
            Case "9"
                _para = Asc("9")
        End Select

        ' The keystroke is sent before ControlClick is raised, so event handlers run after the key
        ' has gone out.
        WindowsOpe.SendKeyInputVal(_para)

        '子コントロールのクリックイベントの時に、このUserControlのクリックイベント発生
        OnControlClick(sender, e)
    End Sub

    Private Sub ButtonLabel10key2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabelEnter.Click, ButtonLabelBS.Click
        ' Substring(11) removes "ButtonLabel". A name other than Enter or BS sends no key, but the
        ' event is still raised.
        Dim _name As String = CType(sender, System.Windows.Forms.Control).Name.Substring(11)

        Select Case _name
            Case "Enter"
                WindowsOpe.SendKeyInputEnter()

            Case "BS"
                WindowsOpe.SendKeyInputBS()
        End Select

        '子コントロールのクリックイベントの時に、このUserControlのクリックイベント発生
        OnControlClick(sender, e)
    End Sub

    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The MouseEventArgs come from the child button, so their coordinates are relative to that
        ' button, not to this control.
        Me.OnMouseMove(e)
    End Sub


End Class
