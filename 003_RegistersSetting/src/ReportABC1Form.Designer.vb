<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportABC1Form
    Inherits BaseFButtonForm1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents Label0111 As System.Windows.Forms.Label
    Friend WithEvents Label0123 As System.Windows.Forms.Label
    Friend WithEvents Label0112 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label0113 As System.Windows.Forms.Label
    Friend WithEvents Label0131 As System.Windows.Forms.Label
    Friend WithEvents Label0132 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label0121 As System.Windows.Forms.Label
    Friend WithEvents Label0124 As System.Windows.Forms.Label
    Friend WithEvents Label0125 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label026 As System.Windows.Forms.Label
    Friend WithEvents Label023 As System.Windows.Forms.Label
    Friend WithEvents Label021 As System.Windows.Forms.Label
    Friend WithEvents Label022 As System.Windows.Forms.Label
    Friend WithEvents Label025 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents Label024 As System.Windows.Forms.Label
    Friend WithEvents Label027 As System.Windows.Forms.Label
    Friend WithEvents Label028 As System.Windows.Forms.Label
    Friend WithEvents Label0122 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label031 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label046 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox4 As DigitTextBox
    Friend WithEvents Label047 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox3 As DigitTextBox
    Friend WithEvents Label032 As System.Windows.Forms.Label
    Friend WithEvents Label043 As System.Windows.Forms.Label
    Friend WithEvents Label042 As System.Windows.Forms.Label
    Friend WithEvents Label044 As System.Windows.Forms.Label
    Friend WithEvents Label045 As System.Windows.Forms.Label
    Friend WithEvents Label041 As System.Windows.Forms.Label
    Friend WithEvents Label049 As System.Windows.Forms.Label
    Friend WithEvents Label048 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label058 As System.Windows.Forms.Label
    Friend WithEvents Label051 As System.Windows.Forms.Label
    Friend WithEvents Label056 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox5 As DigitTextBox
    Friend WithEvents Label057 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox6 As DigitTextBox
    Friend WithEvents Label053 As System.Windows.Forms.Label
    Friend WithEvents Label052 As System.Windows.Forms.Label
    Friend WithEvents Label054 As System.Windows.Forms.Label
    Friend WithEvents Label055 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label066 As System.Windows.Forms.Label
    Friend WithEvents Label062 As System.Windows.Forms.Label
    Friend WithEvents Label061 As System.Windows.Forms.Label
    Friend WithEvents Label065 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label064 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label063 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label078 As System.Windows.Forms.Label
    Friend WithEvents Label072 As System.Windows.Forms.Label
    Friend WithEvents Label071 As System.Windows.Forms.Label
    Friend WithEvents Label077 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label088 As System.Windows.Forms.Label
    Friend WithEvents Label082 As System.Windows.Forms.Label
    Friend WithEvents Label081 As System.Windows.Forms.Label
    Friend WithEvents Label087 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label083 As System.Windows.Forms.Label
    Friend WithEvents Label086 As System.Windows.Forms.Label
    Friend WithEvents Label085 As System.Windows.Forms.Label
    Friend WithEvents Label084 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox8 As DigitTextBox
    Friend WithEvents DigitTextBox7 As DigitTextBox
    Friend WithEvents Label076 As System.Windows.Forms.Label
    Friend WithEvents Label075 As System.Windows.Forms.Label
    Friend WithEvents Label073 As System.Windows.Forms.Label
    Friend WithEvents Label074 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox11 As DigitTextBox
    Friend WithEvents DigitTextBox10 As DigitTextBox
    Friend WithEvents DigitTextBox9 As DigitTextBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label096 As System.Windows.Forms.Label
    Friend WithEvents Label095 As System.Windows.Forms.Label
    Friend WithEvents Label094 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents Label093 As System.Windows.Forms.Label
    Friend WithEvents Label098 As System.Windows.Forms.Label
    Friend WithEvents Label092 As System.Windows.Forms.Label
    Friend WithEvents Label091 As System.Windows.Forms.Label
    Friend WithEvents Label097 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
