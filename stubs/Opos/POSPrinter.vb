' Stand-in for the OPOS POS printer control object (OPOSPOSPrinter_CCO, a Windows COM device).
' No printer is driven: what the printer would print (text, escape sequences as they are, barcodes,
' cuts) is appended to ..\log\posprinter.txt beside the working folder. The device is idle at once
' and every call succeeds.
Namespace Global.OPOSPOSPrinter_CCO

    Public Enum OposPrinter
        PTR_S_JOURNAL = 1
        PTR_S_RECEIPT = 2
        PTR_S_IDLE = 2
        PTR_TP_TRANSACTION = 11
        PTR_TP_NORMAL = 12
        PTR_BCS_Code39 = 108
        PTR_BC_CENTER = -2
        PTR_BM_CENTER = -2
        PTR_BC_TEXT_NONE = -11
        PTR_BC_TEXT_BELOW = -13
    End Enum

    Public Enum OposRotation
        PTR_RP_NORMAL = 1
        PTR_RP_RIGHT90 = 257
        PTR_RP_BARCODE = 4096
    End Enum

    Public Enum OposEvents
        PTR_SUE_COVER_OPEN = 11
        PTR_SUE_COVER_OK = 12
        PTR_SUE_JRN_EMPTY = 21
        PTR_SUE_JRN_NEAREMPTY = 22
        PTR_SUE_JRN_PAPEROK = 23
        PTR_SUE_REC_EMPTY = 24
        PTR_SUE_REC_NEAREMPTY = 25
        PTR_SUE_REC_PAPEROK = 26
    End Enum

    Public Class OPOSPOSPrinterClass
        Inherits Opos.OposDevice
        Private Const FileName As String = "posprinter.txt"
        Private ReadOnly pending As New System.Text.StringBuilder()
        Private inTransaction As Boolean

        Public Property RecLineChars As Integer = 42
        Public Property RecLineHeight As Integer = 24
        Public Property RecLineSpacing As Integer = 30
        Public ReadOnly Property RecLineWidth As Integer = 576
        Public ReadOnly Property RecLinesToPaperCut As Integer = 4
        Public ReadOnly Property RecBarCodeRotationList As String = "0,R90"
        Public ReadOnly Property CapRecPresent As Boolean = True
        Public ReadOnly Property CapRecBitmap As Boolean = True
        Public ReadOnly Property CapRecPapercut As Boolean = True
        Public ReadOnly Property CapRecBarCode As Boolean = True
        Public ReadOnly Property CapRecRight90 As Boolean = True
        Public ReadOnly Property State As Integer = OposPrinter.PTR_S_IDLE

        ''' <summary>Inside a transaction the output is held until the transaction ends, as on the device.</summary>
        Public Function TransactionPrint(ByVal Station As Integer, ByVal Control As Integer) As Integer
            If Control = OposPrinter.PTR_TP_TRANSACTION Then
                inTransaction = True
            Else
                inTransaction = False
                Flush()
            End If
            Return 0
        End Function

        Public Function PrintNormal(ByVal Station As Integer, ByVal Data As String) As Integer
            pending.Append(Data)
            If Not inTransaction Then Flush()
            Return 0
        End Function

        Public Function PrintBarCode(ByVal Station As Integer, ByVal Data As String, ByVal Symbology As Integer, ByVal Height As Integer, ByVal Width As Integer, ByVal Alignment As Integer, ByVal TextPosition As Integer) As Integer
            Return PrintNormal(Station, "[barcode " & Symbology & "] " & Data & vbNewLine)
        End Function

        ''' <summary>Written as the cut escape sequence ESC|#P.</summary>
        Public Function CutPaper(ByVal Percentage As Integer) As Integer
            Return PrintNormal(OposPrinter.PTR_S_RECEIPT, ChrW(27) & "|" & Percentage & "P" & vbNewLine)
        End Function

        Public Function RotatePrint(ByVal Station As Integer, ByVal Rotation As Integer) As Integer
            Return 0
        End Function

        ''' <summary>The bitmap is printed where the code sends ESC|#B, which is written as it is.</summary>
        Public Function SetBitmap(ByVal BitmapNumber As Integer, ByVal Station As Integer, ByVal FileName As String, ByVal Width As Integer, ByVal Alignment As Integer) As Integer
            Return 0
        End Function

        Public Function ClearOutput() As Integer
            pending.Clear()
            Return 0
        End Function

        Private Sub Flush()
            If pending.Length > 0 Then
                Append(FileName, pending.ToString())
                pending.Clear()
            End If
        End Sub
    End Class

End Namespace
