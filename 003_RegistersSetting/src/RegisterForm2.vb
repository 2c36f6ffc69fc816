' Declares the controls and lifetime handling of a register screen built on BaseFButtonForm1. It
' holds a ten-key pad with digit, 00, decimal, backspace, delete, enter, escape and asterisk keys,
' twelve numbered ButtonLabelRad keys, the member, money, ten-key and button panels, and a panel
' of subtotal labels. Every control field is declared WithEvents, so handlers written with Handles
' clauses attach when the field is assigned. The constructor runs InitializeComponent before any
' other code touches these fields, and Dispose releases the components container before the base
' form.
Imports Utility.Print
Imports Utility.MySound
Imports Utility.Constant

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RegisterForm2
    Inherits BaseFButtonForm1

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning any of these WithEvents fields detaches Handles-clause handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonLabelRad12 As ButtonLabel
    Friend WithEvents ButtonLabelRad11 As ButtonLabel
    Friend WithEvents ButtonLabelRad9 As ButtonLabel
    Friend WithEvents ButtonLabelRad10 As ButtonLabel
    Friend WithEvents ButtonLabelRad7 As ButtonLabel
    Friend WithEvents ButtonLabelRad8 As ButtonLabel
    Friend WithEvents ButtonLabelRad5 As ButtonLabel
    Friend WithEvents ButtonLabelRad6 As ButtonLabel
    Friend WithEvents ButtonLabelRad3 As ButtonLabel
    Friend WithEvents ButtonLabelRad4 As ButtonLabel
    Friend WithEvents ButtonLabelRad1 As ButtonLabel
    Friend WithEvents ButtonLabelRad2 As ButtonLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonLabelESC As ButtonLabel
    Friend WithEvents ButtonLabelAsterisk As ButtonLabel
    Friend WithEvents ButtonLabelDecimal As ButtonLabel
    Friend WithEvents ButtonLabelBS As ButtonLabel
    Friend WithEvents ButtonLabelDEL As ButtonLabel
    Friend WithEvents ButtonLabelEnter As ButtonLabel
    Friend WithEvents ButtonLabelD00 As ButtonLabel
    Friend WithEvents ButtonLabelD0 As ButtonLabel
    Friend WithEvents ButtonLabelD9 As ButtonLabel
    Friend WithEvents ButtonLabelD8 As ButtonLabel
    Friend WithEvents ButtonLabelD7 As ButtonLabel
    Friend WithEvents ButtonLabelD6 As ButtonLabel
    Friend WithEvents ButtonLabelD5 As ButtonLabel
    Friend WithEvents ButtonLabelD4 As ButtonLabel
    Friend WithEvents ButtonLabelD3 As ButtonLabel
    Friend WithEvents ButtonLabelD2 As ButtonLabel
    Friend WithEvents ButtonLabelD1 As ButtonLabel
    Friend WithEvents ButtonLabelBtn13 As ButtonLabel
    Friend WithEvents ButtonLabelBtnCoupon As ButtonLabel
    Friend WithEvents ButtonLabelBtnMail As ButtonLabel
    Friend WithEvents PanelMember As System.Windows.Forms.Panel
    Friend WithEvents PanelMoney As System.Windows.Forms.Panel
    Friend WithEvents PanelTenKey As System.Windows.Forms.Panel
    Friend WithEvents PanelButton As System.Windows.Forms.Panel
    Friend WithEvents MemberButtonLabelSub As ButtonLabel
    Friend WithEvents ButtonLabelGiftPresent As ButtonLabel
    Friend WithEvents TotalSubLabel4 As MyLabel1
    Friend WithEvents TotalSubLabel5 As System.Windows.Forms.Label
    Friend WithEvents TotalSubLabel6 As MyLabel1
    Friend WithEvents SubTotalPanel As System.Windows.Forms.Panel
    Friend WithEvents subTotalLabel6 As MyLabel1
    Friend WithEvents subTotalLabel5 As MyLabel1
    Friend WithEvents subTotalLabel4 As MyLabel1
    Friend WithEvents subTotalLabel3 As MyLabel1
    Friend WithEvents subTotalLabel2 As MyLabel1
    Friend WithEvents subTotalLabel1 As MyLabel1
    Friend WithEvents subTotalLabel7 As MyLabel1

    Private r As New Register

    ''' <summary>
    ''' Both paging counters start at 1, so the first page is numbered 1 rather than 0.
    ''' </summary>
    Private pageTab As Integer = 1

    Private page As Integer = 1

    ''' <summary>
    ''' InitializeComponent runs first, so any added code that uses the control fields must come
    ''' after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' When disposing is False, the call comes from finalization and managed components are
            ' left alone. components stays Nothing if no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
