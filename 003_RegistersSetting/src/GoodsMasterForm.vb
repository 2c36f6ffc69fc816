' The designer-side half of a partial Windows Forms class derived from BaseFButtonForm1. It
' declares the form's controls as WithEvents fields, frees the designer component container on
' disposal, and builds the controls from the constructor. Field initializers run before the
' constructor body, so both stopwatches are already timing and both list keys are Nothing when
' InitializeComponent is called. Any Handles clause on the class binds to these fields through the
' WithEvents mechanism.
Imports Utility

Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GoodsMasterForm
    Inherits BaseFButtonForm1

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base class still frees its own resources even if
        ' disposing the component container throws.
        Try
            ' Managed components are disposed only when disposing is True, that is, on an explicit
            ' Dispose call and not during finalization. The Nothing check covers a form that never
            ' created a component container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same flag on keeps the base class's cleanup in step with the managed and
            ' unmanaged split above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is a WithEvents field. Assigning a new instance to one detaches its
    ''' Handles-bound event handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox55 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox54 As System.Windows.Forms.TextBox
    Friend WithEvents Label551 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label541 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox58 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox57 As System.Windows.Forms.TextBox
    Friend WithEvents Label581 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label571 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox111 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox222 As System.Windows.Forms.TextBox
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox3 As DigitTextBox
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents DigitTextBox4 As DigitTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox6 As DigitTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox8 As DigitTextBox
    Friend WithEvents DigitTextBox5 As DigitTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DigitTextBox7 As DigitTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' An OpenFileDialog is a component, not a visible control on the form. It appears only when
    ''' code calls ShowDialog on it.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DigitTextBox9 As DigitTextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox10 As DigitTextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox11 As DigitTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents DigitTextBox12 As DigitTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox14 As DigitTextBox
    Friend WithEvents DigitTextBox13 As DigitTextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is declared the same way as the standard controls, so Handles clauses can bind to
    ''' ButtonLabel events just as they do to Label or TextBox events.
    ''' </summary>
    Friend WithEvents PrintCancelButtonLabel As ButtonLabel
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label

    ''' <summary>
    ''' This starts as Nothing, so any code that reads it before a value is assigned must allow for
    ''' Nothing.
    ''' </summary>
    Private listKey1 As String = Nothing
    ''' <summary>
    ''' StartNew creates and starts the stopwatch during field initialization, which runs before the
    ''' constructor body. Its elapsed time therefore counts from form construction, not from when
    ''' the form is first shown, unless it is restarted.
    ''' </summary>
    Private sw1 As System.Diagnostics.Stopwatch = _
        System.Diagnostics.Stopwatch.StartNew()
    ''' <summary>
    ''' This pairs with sw2 the same way listKey1 pairs with sw1. Because each pair is separate, one
    ''' can be reset or compared without disturbing the other.
    ''' </summary>
    Private listKey2 As String = Nothing
    Private sw2 As System.Diagnostics.Stopwatch = _
        System.Diagnostics.Stopwatch.StartNew()

    ''' <summary>
    ''' InitializeComponent must come first in the constructor. The control fields above have no
    ''' initializers, so they are Nothing before this call, and any setup that touches them has to
    ''' follow it.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
End Class
