''' <summary>
''' Runs a menu of utility tools. A menu number picks the tool: it comes either from a one- or
''' two-digit argument given at startup or from one of eight buttons, and StartUtility routes it to
''' a config editor, a USB certificate form, one of three log viewers, a temporary form or a version
''' upgrade routine. The path, password, menu number and two four-part version numbers are Shared,
''' so they outlive any one instance. ShowForm sets the path and password, and then the first
''' instance's constructor parses the command line, which can overwrite them, and acts on any menu
''' number at once. The upgrade routine checks the "-preVR" and "-newVR" versions against a fixed
''' list of step versions, runs the schema changes of each step in that range, shows a summary and
''' then closes the form from a background thread.
''' </summary>
Public Class UtilityMenuForm
    ''' <summary>
    ''' Menu number of one or two digits taken from the command line; while it is Nothing the
    ''' constructor's StartUtility call matches no case and opens nothing.
    ''' </summary>
    Private Shared _menuNo As String = Nothing
    Private Shared _path As String = Nothing
    Private Shared _password As String = Nothing

    ''' <summary>
    ''' The one live instance that ShowForm reuses; FormClosed clears it so a closed form is never
    ''' shown again.
    ''' </summary>
    Private Shared _form As Form = Nothing
    ''' <summary>
    ''' Set by the first constructor so command-line parsing and the startup StartUtility call run
    ''' once per process, even if the form is later rebuilt.
    ''' </summary>
    Private Shared _argsRead As Boolean = False

    ''' <summary>
    ''' The "pre" fields give the version being upgraded from and the "new" fields the version being
    ''' upgraded to; each stays 0 unless its flag is followed by four arguments, and any argument
    ''' TryParse cannot read also leaves 0.
    ''' </summary>
    Private Shared _preMajorVersion As Integer = 0
    Private Shared _preMinorVersion As Integer = 0
    Private Shared _preMajorRevision As Integer = 0
    Private Shared _preMinorRevision As Integer = 0
    Private Shared _newMajorVersion As Integer = 0
    Private Shared _newMinorVersion As Integer = 0
    Private Shared _newMajorRevision As Integer = 0
    Private Shared _newMinorRevision As Integer = 0

    Protected Shared ReadOnly _syncObject As New Object

    ''' <summary>
    ''' A disposed form is treated like no form, a hidden one is shown again, and a visible one is
    ''' only brought to the front.
    ''' </summary>
    Public Shared Sub ShowForm(ByVal path As String, ByVal password As String)
        _path = path
        _password = password

        ' Only the first instance parses the command line and runs StartUtility, so a menu
        ' number given at launch is acted on once. That first instance may overwrite the path and
        ' password passed to this method.
        If (_form Is Nothing OrElse (Not _form Is Nothing AndAlso _form.IsDisposed)) Then
            _form = New UtilityMenuForm
            _form.Show()
        ElseIf (Not _form.Visible) Then
            _form.Show()
        Else
            _form.Activate()
        End If
    End Sub

    Private Sub Form_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing _form here lets the next ShowForm build a fresh instance.
        If (Not _form Is Nothing) AndAlso (Not _form.IsDisposed) Then
            _form = Nothing
        End If
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Later instances skip parsing, so they keep whatever path and password ShowForm just
        ' stored.
        If (_argsRead) Then
            Return
        End If
        _argsRead = True

        ' Element 0 is normally the program's own path, which the ".exe" test below skips.
        Dim cmds As String() = System.Environment.GetCommandLineArgs

        If (cmds Is Nothing) Then
        ElseIf (cmds.Length <= 0) Then
        Else
            Dim str As String = ""
            For i As Integer = 0 To (System.Environment.GetCommandLineArgs.Length - 1)
                str = System.Environment.GetCommandLineArgs(i)
                ' The order of tests decides how each argument is read: anything containing ".exe"
                ' is ignored, anything with ":\" is taken as the path, a one- or two-digit number
                ' is the menu number, and only then are flags matched, so "-path" is needed for a
                ' relative path.
                If (InStr(str, ".exe") > 0) Then
                ElseIf (InStr(str, ":\") > 0) Then
                    _path = str
                ElseIf (Is2Digit(str) = True) Then
                    _menuNo = str
                Else
                    ' A flag's values are consumed by moving i forward, so a value such as "12"
                    ' after "-p" becomes the password and not the menu number.
                    Select Case str
                        Case "-path"
                            ' A flag in the last position has no value after it and is ignored.
                            If (i >= (System.Environment.GetCommandLineArgs.Length - 1)) Then
                            Else
                                _path = System.Environment.GetCommandLineArgs(i + 1)
                                i += 1
                            End If
                        Case "-p"
                            If (i >= (System.Environment.GetCommandLineArgs.Length - 1)) Then
                            Else
                                _password = System.Environment.GetCommandLineArgs(i + 1)
                                i += 1
                            End If
                        Case "-preVR"
                            ' All four version parts must follow the flag, so i must be at most
                            ' Length - 5; for "app.exe -preVR 0 1 0 44" Length is 6, the flag is
                            ' at i = 1, 1 < 2 holds, and indexes 2 to 5 are read.
                            If (i >= (System.Environment.GetCommandLineArgs.Length - 4)) Then
                            Else
                                Integer.TryParse(System.Environment.GetCommandLineArgs(i + 1), _preMajorVersion)
                                Integer.TryParse(System.Environment.GetCommandLineArgs(i + 2), _preMinorVersion)
                                Integer.TryParse(System.Environment.GetCommandLineArgs(i + 3), _preMajorRevision)
                                Integer.TryParse(System.Environment.GetCommandLineArgs(i + 4), _preMinorRevision)
                                i += 4
                            End If
                        Case "-newVR"
                            If (i >= (System.Environment.GetCommandLineArgs.Length - 4)) Then
                            Else
                                Integer.TryParse(System.Environment.GetCommandLineArgs(i + 1), _newMajorVersion)
                                Integer.TryParse(System.Environment.GetCommandLineArgs(i + 2), _newMinorVersion)
                                Integer.TryParse(System.Environment.GetCommandLineArgs(i + 3), _newMajorRevision)
                                Integer.TryParse(System.Environment.GetCommandLineArgs(i + 4), _newMinorRevision)
                                i += 4
                            End If
                    End Select
                End If
            Next
        End If

        ' Runs even when no menu number was given, which leaves the form open with nothing
        ' started.
        StartUtility(_menuNo)
    End Sub

    Private Sub MenuForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        SyncLock _syncObject
            ' A Static local keeps its value between activations; it becomes True on the first
            ' activation and stays so.
            Static addactive As Boolean = False

            If (addactive = False) Then
                addactive = True
                Exit Sub
            End If
        End SyncLock
    End Sub

    Private Sub CheckCommand(ByVal cmd As String)
        If (InStr(cmd, ".exe") > 0) Then
        ElseIf (Is2Digit(cmd) = True) Then
            _menuNo = cmd
        ElseIf (InStr(cmd, ":\") > 0) Then
            _path = cmd
        Else
            _password = cmd
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for strings of one or two characters that are all digits 0 to 9: the
    ''' digits are copied into tmp and the copy must equal the input, so "05" passes while "7a"
    ''' gives tmp "7" and fails.
    ''' </summary>
    Private Function Is2Digit(ByVal str As String) As Boolean
        Dim rtn As Boolean = False
        Dim tmp As String = Nothing

        ' ２桁チェック
        If (str.Length <= 0) Then
        ElseIf (str.Length >= 3) Then
        Else
            For i As Integer = 0 To (str.Length - 1)
                Select Case str.Substring(i, 1)
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        ' tmp starts as Nothing, which string concatenation treats as empty.
                        tmp += str.Substring(i, 1)
                    Case Else
                End Select
            Next
            ' 入力文字が数字であれば判定
            If (str.Equals(tmp)) Then
                rtn = True
            End If
        End If

        Return rtn
    End Function

    Private Sub ButtonX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click
        ' Every button name is "Button" plus its number, and Mid is 1-based, so position 7 onward
        ' of "Button3" is "3".
        StartUtility(Mid(DirectCast(sender, Button).Name, 7))
    End Sub

    Private Sub StartClose()
        ' Hiding and closing on a background thread lets the caller return at once while the UI
        ' thread keeps handling messages.
        Dim thread1 As New Threading.Thread(AddressOf StartThread1)
        thread1.Name = "StartClose"
        thread1.IsBackground = True
        thread1.Start()
    End Sub

    Private Sub StartThread1()
        MeHide()
        ' 50 \ 10 is 5, so the loop runs six times, about 600 ms between hiding and closing.
        For I As Integer = 0 To (50 \ 10)
            System.Threading.Thread.Sleep(100)
            System.Windows.Forms.Application.DoEvents()
        Next
        MeClose()
    End Sub

    Private Sub MeHide()
        ' Invoke runs this method again on the UI thread and waits for it.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf MeHide))
        Else
            Me.Hide()
        End If
    End Sub

    Private Sub MeClose()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf MeClose))
        Else
            Me.Close()
        End If
    End Sub

    Private Sub StartUtility(ByVal menuNo As String)
        ' "6" and "7" do nothing, and any other value falls through without action.
        Select Case menuNo
            Case "1"
                ConfigEditorForm.ShowForm(_path, _password)
            Case "2"
                CertUsbForm.ShowForm()
            Case "3"
                MyLog.ShowLog(MyLog.LogType.dbg)
            Case "4"
                MyLog.ShowLog(MyLog.LogType.err)
            Case "5"
                MyLog.ShowLog(MyLog.LogType.ope)
            Case "6"
                Return
            Case "7"
                Return
            Case "8"
                Dim tmpForm As Tmp1Form = New Tmp1Form
                tmpForm.Show()
            ' The buttons give only "1" to "8", so this step is reached only through a "99" menu
            ' number on the command line.
            Case "99"
                DoActionVR()
        End Select

    End Sub

    Private Function CheckVR(ByVal majorVersion As Integer, ByVal minorVersion As Integer, ByVal majorRevision As Integer, ByVal minorRevision As Integer) As Boolean
        Dim rtn As Boolean = False
        If (_newMajorVersion < majorVersion) Then
            ' 終了版が未更新対象版より小さい場合は未対応
        ElseIf (_newMajorVersion = majorVersion) AndAlso (_newMinorVersion < minorVersion) Then
            ' 終了版が未更新対象版より小さい場合は未対応
        ElseIf (_newMajorVersion = majorVersion) AndAlso (_newMinorVersion = minorVersion) AndAlso (_newMajorRevision < majorRevision) Then
            ' 終了版が未更新対象版より小さい場合は未対応
        ElseIf (_newMajorVersion = majorVersion) AndAlso (_newMinorVersion = minorVersion) AndAlso (_newMajorRevision = majorRevision) AndAlso (_newMinorRevision < minorRevision) Then
            ' 終了版が未更新対象版より小さい場合は未対応
        Else
            If (_preMajorVersion < majorVersion) Then
                rtn = True
            ElseIf (_preMajorVersion = majorVersion) Then
                If (_preMinorVersion < minorVersion) Then
                    rtn = True
                ElseIf (_preMinorVersion = minorVersion) Then
                    If (_preMajorRevision < majorRevision) Then
                        rtn = True
                    ElseIf (_preMajorRevision = majorRevision) AndAlso (_preMinorRevision < minorRevision) Then
                        rtn = True
                    End If
                End If
            End If
        End If

        Return rtn
    End Function

    Private Sub DoActionVR()
        Dim msg As String = ""
        ' When both versions are all zero no step runs, yet the summary box still appears with an
        ' empty list and the form still closes.
        If (_newMajorVersion = 0) AndAlso (_newMinorVersion = 0) AndAlso (_newMajorRevision = 0) AndAlso (_newMinorRevision = 0) AndAlso _
        (_preMajorVersion = 0) AndAlso (_preMinorVersion = 0) AndAlso (_preMajorRevision = 0) AndAlso (_preMinorRevision = 0) Then
        Else

            Dim cre As CreateTable = New CreateTable()

            If (CheckVR(0, 1, 0, 44) = True) Then
                msg += ControlChars.CrLf & "0.1.0.44"
            End If
            If (CheckVR(0, 1, 0, 45) = True) Then
                msg += ControlChars.CrLf & "0.1.0.45"
            End If
            If (CheckVR(0, 1, 0, 53) = True) Then
                msg += ControlChars.CrLf & "0.1.0.53"
            End If
            If (CheckVR(0, 1, 0, 54) = True) Then
                msg += ControlChars.CrLf & "0.1.0.54"
            End If
            If (CheckVR(0, 1, 0, 60) = True) Then
                msg += ControlChars.CrLf & "0.1.0.60"
            End If
            If (CheckVR(0, 1, 0, 61) = True) Then
                msg += ControlChars.CrLf & "0.1.0.61"
            End If
            If (CheckVR(0, 1, 0, 62) = True) Then
                msg += ControlChars.CrLf & "0.1.0.62"

                ' The same column change is made in each receipt database file; the paths are
                ' relative to the current directory.
                cre.AlterTable(".\..\data\db\receipt.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] INTEGER")
                cre.AlterTable(".\..\data\db\receiptSnd.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] INTEGER")
                cre.AlterTable(".\..\data\db\receiptRcv.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] INTEGER")
                cre.AlterTable(".\..\data\db\receiptSumChecked.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] INTEGER")
                cre.AlterTable(".\..\data\db\receiptSumUnchecked.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] INTEGER")
                cre.AlterTable(".\..\data\db\receiptUnchecked.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] INTEGER")
                cre.AlterTable(".\..\data\db\receiptT.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] INTEGER")
            End If
            If (CheckVR(0, 1, 0, 66) = True) Then
                msg += ControlChars.CrLf & "0.1.0.66"
            End If
            If (CheckVR(0, 1, 0, 68) = True) Then
                msg += ControlChars.CrLf & "0.1.0.68"
            End If
            If (CheckVR(0, 1, 0, 69) = True) Then
                msg += ControlChars.CrLf & "0.1.0.69"
            End If
            If (CheckVR(0, 1, 0, 70) = True) Then
                msg += ControlChars.CrLf & "0.1.0.70"
            End If
            If (CheckVR(0, 1, 0, 71) = True) Then
                msg += ControlChars.CrLf & "0.1.0.71"

                Try
                    ' Up to four registry keys are read in turn, and only the first whose value
                    ' equals iv is set to ov; a missing value reads as 0 and is skipped.
                    Dim keyName As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Jet\4.0\Engines\Jet 4.0"
                    Dim valueName As String = "MaxLocksPerFile"
                    Dim iv As Integer = 9500
                    Dim ov As Integer = 395000
                    Dim val As Integer = 0
                    val = Microsoft.Win32.Registry.GetValue(keyName, valueName, 0)
                    If val = iv Then
                        Microsoft.Win32.Registry.SetValue(keyName, valueName, ov)
                        Exit Try
                    End If

                    keyName = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Jet\4.0\Engines\Jet 4.0"
                    val = Microsoft.Win32.Registry.GetValue(keyName, valueName, 0)
                    If val = iv Then
                        Microsoft.Win32.Registry.SetValue(keyName, valueName, ov)
                        Exit Try
                    End If

                    keyName = "HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Access Connectivity Engine\Engines\ACE"
                    val = Microsoft.Win32.Registry.GetValue(keyName, valueName, 0)
                    If val = iv Then
                        Microsoft.Win32.Registry.SetValue(keyName, valueName, ov)
                        Exit Try
                    End If

                    keyName = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\12.0\Access Connectivity Engine\Engines\ACE"
                    val = Microsoft.Win32.Registry.GetValue(keyName, valueName, 0)
                    If val = iv Then
                        Microsoft.Win32.Registry.SetValue(keyName, valueName, ov)
                        Exit Try
                    End If
                Catch ex As Exception
                End Try

                ' ReceiptIndex and GoodsCode become DOUBLE in every receipt file, and the slip
                ' index and goods code columns of the outstore and supply files get the same
                ' change.
                cre.AlterTable(".\..\data\db\receipt.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptSnd.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptRcv.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptSumChecked.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptSumUnchecked.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptUnchecked.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptT.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [ReceiptIndex] DOUBLE")

                cre.AlterTable(".\..\data\db\receipt.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [GoodsCode] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptSnd.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [GoodsCode] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptRcv.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [GoodsCode] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptSumChecked.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [GoodsCode] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptSumUnchecked.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [GoodsCode] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptUnchecked.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [GoodsCode] DOUBLE")
                cre.AlterTable(".\..\data\db\receiptT.mdb", "ALTER TABLE [ReceiptSlipItemMaster] ALTER COLUMN [GoodsCode] DOUBLE")

                cre.AlterTable(".\..\data\db\outstore.mdb", "ALTER TABLE [OutStoreSlipItemMaster] ALTER COLUMN [SlipIndex] DOUBLE")
                cre.AlterTable(".\..\data\db\outstore.mdb", "ALTER TABLE [OutStoreSlipItemMaster] ALTER COLUMN [GoodsCode] DOUBLE")
                cre.AlterTable(".\..\data\db\supply.mdb", "ALTER TABLE [SupplySlipItemMaster] ALTER COLUMN [SlipIndex] DOUBLE")
                cre.AlterTable(".\..\data\db\supply.mdb", "ALTER TABLE [SupplySlipItemMaster] ALTER COLUMN [GoodsCode] DOUBLE")
            End If
            If (CheckVR(0, 1, 0, 72) = True) Then
                msg += ControlChars.CrLf & "0.1.0.72"
            End If
            If (CheckVR(0, 1, 0, 73) = True) Then
                msg += ControlChars.CrLf & "0.1.0.73"
                cre.AlterTable(".\..\data\db\registerService.mdb", "ALTER TABLE [RegisterServiceMaster] ADD COLUMN [PtTreat] BYTE")
                Try
                    ' File.Copy does not overwrite, so if receiptStop.mdb already exists it
                    ' throws, and the Catch skips clearing, compacting and the receiptReserve
                    ' copy.
                    System.IO.File.Copy(".\..\data\db\receiptT.mdb", ".\..\data\db\receiptStop.mdb")
                    ' receiptStop becomes a copy of receiptT with both slip tables emptied and the
                    ' file compacted, and receiptReserve is then copied from it.
                    cre.ClearTable(".\..\data\db\receiptStop.mdb", "ReceiptSlipMaster")
                    cre.ClearTable(".\..\data\db\receiptStop.mdb", "ReceiptSlipItemMaster")
                    cre.CompactMdb(".\..\data\db\receiptStop.mdb")
                    System.IO.File.Copy(".\..\data\db\receiptStop.mdb", ".\..\data\db\receiptReserve.mdb")
                Catch ex As Exception
                End Try
            End If
            If (CheckVR(0, 1, 0, 74) = True) Then
                msg += ControlChars.CrLf & "0.1.0.74"
            End If
            If (CheckVR(0, 1, 0, 75) = True) Then
                msg += ControlChars.CrLf & "0.1.0.75"
            End If
        End If

        ' The summary lists each step that ran on its own line, then both versions in dotted form;
        ' StartClose is called once ShowBox returns.
        MsgBoxForm.ShowBox(Me, "修正", "変更" & ControlChars.CrLf & msg & ControlChars.CrLf & "-pre" & ":" & _preMajorVersion & "." & _preMinorVersion & "." & _preMajorRevision & "." & _preMinorRevision & ControlChars.CrLf & "-new" & ":" & _newMajorVersion & "." & _newMinorVersion & "." & _newMajorRevision & "." & _newMinorRevision, "了解", 1, 10)
        StartClose()
    End Sub
End Class
