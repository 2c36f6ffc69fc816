' Declares the child controls of a configuration form built on BaseFButtonForm1: check boxes,
' digit text boxes, combo boxes, labels and button labels, each held in a Friend WithEvents field.
' The constructor creates the controls through InitializeComponent, so every one of these fields
' is Nothing until that call returns. The Dispose override releases the designer's component
' container first and then always hands off to the base form's disposal, so anything the container
' owns is cleaned up before the form itself.
Imports Utility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ConfigForm
    Inherits BaseFButtonForm1

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles on these fields attach automatically.
    ''' Assigning a new control to a field unhooks the old instance and hooks the new one, so
    ''' replace controls through the field rather than only through the Controls collection.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The seven AutoAction check boxes run from Saturday down to Sunday in declaration order. Code
    ''' that maps them to days must go by field name, not by this order.
    ''' </summary>
    Friend WithEvents AutoActionSatCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AutoActionFriCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AutoActionThuCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AutoActionWedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AutoActionTueCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AutoActionMonCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AutoActionSunCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PosPrinter1CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CashDrawer1CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LineDisplayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SubDisplayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SubTouchPanelCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The Utility.DigitTextBox fields are a different type from the plain TextBox fields such as
    ''' TextBox1 and the OS1x boxes. Changing a field's type here requires the matching change
    ''' wherever the designer constructs that control.
    ''' </summary>
    Friend WithEvents LogPeriodBox As Utility.DigitTextBox
    Friend WithEvents LogPeriodLabel As System.Windows.Forms.Label
    Friend WithEvents TouchPanelLocBox As Utility.DigitTextBox
    Friend WithEvents SubDisplayLocBox As Utility.DigitTextBox
    Friend WithEvents SubDisplayPosBox As Utility.DigitTextBox
    Friend WithEvents SubDisplaySizeBox As Utility.DigitTextBox
    Friend WithEvents SubDisplaySecBox As Utility.DigitTextBox
    Friend WithEvents SubDisplayPosLabel As System.Windows.Forms.Label
    Friend WithEvents SubDisplaySpanLabel As System.Windows.Forms.Label
    Friend WithEvents SubDisplaySizeLabel As System.Windows.Forms.Label
    Friend WithEvents DisplayNumberLabel As System.Windows.Forms.Label
    Friend WithEvents SubDisplayOpenPictureButtonLabel As Utility.ButtonLabel
    Friend WithEvents SubDisplayOpenVideoButtonLabel As Utility.ButtonLabel
    Friend WithEvents SubDisplaySelectButtonLabel As Utility.ButtonLabel
    Friend WithEvents SubDisplayDefaultButtonLabel As Utility.ButtonLabel
    Friend WithEvents MainTouchPanelCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PreviewButtonLabel As Utility.ButtonLabel
    Friend WithEvents PrinterButtonLabel As Utility.ButtonLabel
    Friend WithEvents SubDisplayEasyLabel As System.Windows.Forms.Label
    Friend WithEvents SubDisplayProgLabel As System.Windows.Forms.Label
    Friend WithEvents SubDisplayPictureVideoButtonLabel As Utility.ButtonLabel
    Friend WithEvents AutoUpdateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RegDiscountComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RegTaxComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents OS11TextBox As System.Windows.Forms.TextBox
    Friend WithEvents OS12TextBox As System.Windows.Forms.TextBox
    Friend WithEvents OS13TextBox As System.Windows.Forms.TextBox
    Friend WithEvents FigureBox As System.Windows.Forms.ComboBox
    Friend WithEvents ReceiptSubTotalCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents PosPrinter2CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrinterButtonLabel2 As Utility.ButtonLabel
    Friend WithEvents Printer23NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PosPrinter3CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CashDrawer2CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CostTaxConfigDefaultComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PriceTaxConfigDefaultComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PrePluBox As Utility.DigitTextBox
    Friend WithEvents RegiDigitSoundCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SubTotalDisplayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BRTaxConfigCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents SameLabelCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Starts as False on every new instance of the form, independent of any control state.
    ''' </summary>
    Private timerOn As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run before anything touches the control fields. Code added to this
    ''' constructor belongs after the call, or it will meet Nothing references.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally guarantees MyBase.Dispose runs even if disposing the container throws.
        ' The base form's own resources are then still released, and the exception still
        ' propagates.
        Try
            ' disposing is False when the call comes from finalization, where other managed
            ' objects must not be touched. The Nothing check skips the call when no component
            ' container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container disposes every component registered with it, so those
                ' components need no separate disposal here.
                components.Dispose()
            End If
        Finally
            ' Passes the same disposing flag so the base class can apply the same managed versus
            ' finalizer distinction to its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
