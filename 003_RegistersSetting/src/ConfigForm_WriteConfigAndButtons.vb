' Copies the values the user edited on the settings form back into Config and handles the form's
' auxiliary buttons, timers and dialogs. WriteConfig3, WriteConfig4 and WriteConfig5 each compare
' every control with the stored value and call the matching Set or Put method only when they
' differ. WriteConfig4 then pushes the device-use flags to OposIF. The sub-display buttons apply
' their effect at once by creating or deleting a marker file named default under
' SubDisplayData\default beside the application folder, and by copying a chosen image there. The
' preview button prints a sample slip with placeholder data through the printer class selected by
' the type box.
#Region " Import "
Imports System.IO
#End Region

Partial Public Class ConfigForm
    Inherits BaseFButtonForm1

#Region " Variables "

#End Region

    ''' <summary>
    ''' Each check compares the control against the current stored value, so an untouched setting
    ''' causes no write.
    ''' </summary>
    Private Sub WriteConfig3()
        ' Printer name and printer type are saved by one call, so a change to either one rewrites
        ' both.
        If Me.PrinterNameTextBox.Text <> Config.GetOutSaleSlipPrinter OrElse Me.PrinterTypeDigitBox.Value <> Config.GetOutSaleSlipPrinterType Then
            Config.SetOutSaleSlipPrinter(Me.PrinterTypeDigitBox.Value, Me.PrinterNameTextBox.Text)
        End If
        ' The six slip text lines are saved as a group: a change in any one of them writes all
        ' six.
        If Me.OS1TextBox.Text <> Config.GetOutSaleSlip1 OrElse Me.OS2TextBox.Text <> Config.GetOutSaleSlip2 OrElse Me.OS3TextBox.Text <> Config.GetOutSaleSlip3 OrElse Me.OS4TextBox.Text <> Config.GetOutSaleSlip4 OrElse Me.OS5TextBox.Text <> Config.GetOutSaleSlip5 OrElse Me.OS6TextBox.Text <> Config.GetOutSaleSlip6 Then
            Config.SetOutSaleSlip(Me.OS1TextBox.Text, Me.OS2TextBox.Text, Me.OS3TextBox.Text, Me.OS4TextBox.Text, Me.OS5TextBox.Text, Me.OS6TextBox.Text)
        End If
        ' The selected list position itself is stored as the number of decimal figures, so index 2
        ' saves 2.
        If Me.FigureBox.SelectedIndex <> Config.GetDecimalPointFigures Then
            Config.SetDecimalPointFigures(Me.FigureBox.SelectedIndex)
        End If
        ' The digit box exposes its value as text, so the stored integer is turned into a string
        ' for the comparison and the text is turned back into an Integer for the write.
        If Me.Fill0FiguresDigitBox.Value <> Config.GetFill0Figures.ToString Then
            Config.SetFill0Figures(CType(Me.Fill0FiguresDigitBox.Value, Integer))
        End If
        ' The flag is stored as text; any stored value other than "False" counts as checked, and
        ' the checkbox state is written back as the Boolean's string form.
        If Me.SearchAmountReverseCheckBox.Checked <> CType(IIf(Config.GetSearchCaseAmountRFlag <> "False", True, False), Boolean) Then
            Config.SetSearchCaseAmountRFlag(Me.SearchAmountReverseCheckBox.Checked.ToString)
        End If
        If Me.LogPeriodBox.Value <> Config.GetLogMonth.ToString Then
            Config.SetLogMonth(CType(Me.LogPeriodBox.Value, Integer))
        End If
        If Me.OS11TextBox.Text <> Config.GetOutSaleSlip11 Then
            Config.SetOutSaleSlip11(Me.OS11TextBox.Text)
        End If
        If Me.OS12TextBox.Text <> Config.GetOutSaleSlip12 Then
            Config.SetOutSaleSlip12(Me.OS12TextBox.Text)
        End If
        If Me.OS13TextBox.Text <> Config.GetOutSaleSlip13 Then
            Config.SetOutSaleSlip13(Me.OS13TextBox.Text)
        End If
        If Me.ABCTextBox.Text <> Config.GetAccessPath Then
            Config.SetAccessPath(Me.ABCTextBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Saves the pause screen, window geometry, touch panel, sub-display and device settings. It
    ''' ends by passing the saved device-use flags to OposIF, so that step must stay after the Put
    ''' calls for those flags.
    ''' </summary>
    Private Sub WriteConfig4()
        Dim i As Integer

        If Me.PauseUnlockPasswordTextBox.Text <> Config.GetUnlockPassword Then
            Config.SetUnlockPassword(Me.PauseUnlockPasswordTextBox.Text)
        End If
        ' The stored delay is divided by 1000 before it is compared with the box, so a stored
        ' 30000 matches a box showing "30"; the box's own number is what gets passed to
        ' SetTimeToScreen.
        If Me.PauseDigitBox.Value <> (Config.GetTimeToScreen / 1000).ToString Then
            Config.SetTimeToScreen(CType(Me.PauseDigitBox.Value, Integer))
        End If
        ' Left and top are saved together as one Point whenever either coordinate differs.
        If Me.LeftDigitBox.Value <> Config.GetWindowLocation.X.ToString OrElse Me.TopDigitBox.Value <> Config.GetWindowLocation.Y.ToString Then
            Dim p As New Point(CType(Me.LeftDigitBox.Value, Integer), CType(Me.TopDigitBox.Value, Integer))
            Config.SetWindowLocation(p)
        End If
        If Me.WidthDigitBox.Value <> Config.GetWindowSize.Width.ToString OrElse Me.HeightDigitBox.Value <> Config.GetWindowSize.Height.ToString Then
            Dim p As New Size(CType(Me.WidthDigitBox.Value, Integer), CType(Me.HeightDigitBox.Value, Integer))
            Config.SetWindowSize(p)
        End If
        ' A stored 1 means unchecked and any other value means checked; saving writes 2 for
        ' checked and 1 for unchecked.
        If Me.WindowConfigCheckBox.Checked <> CType(IIf(Config.GetWindowConfig = 1, False, True), Boolean) Then
            Config.SetWindowConfig(CType(IIf(Me.WindowConfigCheckBox.Checked, 2, 1), Integer))
        End If
        If Me.DefaultLeftDigitBox.Value <> Config.GetWindowLocationDefault.X.ToString OrElse Me.DefaultTopDigitBox.Value <> Config.GetWindowLocationDefault.Y.ToString Then
            Dim p As New Point(CType(Me.DefaultLeftDigitBox.Value, Integer), CType(Me.DefaultTopDigitBox.Value, Integer))
            Config.SetWindowLocationDefault(p)
        End If
        If Me.DefaultWidthDigitBox.Value <> Config.GetWindowSizeDefault.Width.ToString OrElse Me.DefaultHeightDigitBox.Value <> Config.GetWindowSizeDefault.Height.ToString Then
            Dim p As New Size(CType(Me.DefaultWidthDigitBox.Value, Integer), CType(Me.DefaultHeightDigitBox.Value, Integer))
            Config.SetWindowSizeDefault(p)
        End If

        'MAINタッチパネルの設定
        i = 0
        ' -1 stands for the main touch panel being off and 0 for it being on; the value is written
        ' only if it differs from the stored one.
        i = -1
        If Me.MainTouchPanelCheckBox.Checked Then i = 0
        If Config.GetMainTouchDisplayLocation <> i Then Config.PutMainTouchDisplayLocation(i)

        'サブタッチパネルの設定
        i = -1
        ' When the box is checked, i is set from the location box. Integer.TryParse always assigns
        ' its output, so non-numeric text leaves 0, and an unchecked box keeps -1.
        If Me.SubTouchPanelCheckBox.Checked Then
            i = 0
            If Integer.TryParse(Me.TouchPanelLocBox.Value, i) Then
                If i <= 0 Then
                Else
                End If
            End If
        End If
        If Config.GetSubTouchDisplayLocation <> i Then Config.PutSubTouchDisplayLocation(i)

        'サブディスプレイの設定
        i = -1
        ' An unchecked box stores -1. When checked, TryParse overwrites the preset 1 with the
        ' parsed number, or with 0 if the text is not numeric.
        If Me.SubDisplayCheckBox.Checked Then
            i = 1
            If Integer.TryParse(Me.SubDisplayLocBox.Value, i) Then
                If i <= 0 Then
                Else
                End If
            End If
        End If
        If Config.GetSubDisplayLocation <> i Then Config.PutSubDisplayLocation(i)

        'サブディスプレイ説明書の位置
        i = 0
        ' The position is the parsed number, or 0 when the text is not numeric.
        If Integer.TryParse(Me.SubDisplayPosBox.Value, i) Then
            If i <= 0 Then
            Else
            End If
        End If
        If Config.GetSubDisplayPosition <> i Then Config.PutSubDisplayPosition(i)

        'サブディスプレイの説明書フォント大きさ
        i = 0
        ' The font size is kept within 0 to 4: "7" saves 4, "-2" saves 0 and non-numeric text
        ' saves 0.
        If Integer.TryParse(Me.SubDisplaySizeBox.Value, i) Then
            If i < 0 Then
                i = 0
            ElseIf i > 4 Then
                i = 4
            End If
        End If
        If Config.GetSubDisplayFontSize <> i Then Config.PutSubDisplayFontSize(i)

        i = 1
        ' The display time in seconds is kept within 1 to 3600, so "5000" saves 3600. The Else
        ' branch replaces the 0 that a failed TryParse leaves with 1.
        If Integer.TryParse(Me.SubDisplaySecBox.Value, i) Then
            If i < 1 Then
                i = 1
            ElseIf i > 3600 Then
                i = 3600
            End If
        Else
            i = 1
        End If
        If Config.GetSubDisplaySecond <> i Then Config.PutSubDisplaySecond(i)

        ' Device-use flags are stored as 0 for off and any other value for on; saving writes 1 or
        ' 0 from the checkbox.
        If Me.PosPrinter1CheckBox.Checked <> CType(IIf(Config.GetPosPrinter1Use = 0, False, True), Boolean) Then
            Config.PutPosPrinter1Use(CType(IIf(Me.PosPrinter1CheckBox.Checked, 1, 0), Integer))
        End If
        If Me.PosPrinter2CheckBox.Checked <> CType(IIf(Config.GetPosPrinter2Use = 0, False, True), Boolean) Then
            Config.PutPosPrinter2Use(CType(IIf(Me.PosPrinter2CheckBox.Checked, 1, 0), Integer))
        End If
        If Me.PosPrinter3CheckBox.Checked <> CType(IIf(Config.GetPosPrinter3Use = 0, False, True), Boolean) Then
            Config.PutPosPrinter3Use(CType(IIf(Me.PosPrinter3CheckBox.Checked, 1, 0), Integer))
        End If
        If Me.Printer23NameTextBox.Text <> Config.GetPosPrinter23Name Then
            Config.PutPosPrinter23Name(Me.Printer23NameTextBox.Text)
        End If
        If Me.LineDisplayCheckBox.Checked <> CType(IIf(Config.GetLineDisplayUse = 0, False, True), Boolean) Then
            Config.PutLineDisplayUse(CType(IIf(Me.LineDisplayCheckBox.Checked, 1, 0), Integer))
        End If
        If Me.CashDrawer1CheckBox.Checked <> CType(IIf(Config.GetCashDrawer1Use = 0, False, True), Boolean) Then
            Config.PutCashDrawer1Use(CType(IIf(Me.CashDrawer1CheckBox.Checked, 1, 0), Integer))
        End If
        If Me.CashDrawer2CheckBox.Checked <> CType(IIf(Config.GetCashDrawer2Use = 0, False, True), Boolean) Then
            Config.PutCashDrawer2Use(CType(IIf(Me.CashDrawer2CheckBox.Checked, 1, 0), Integer))
        End If
        ' The flags are read back from Config, not from the checkboxes, so OposIF receives the
        ' values just saved, together with the printer 2/3 name.
        OposIF.SetUse(CType(IIf(Config.GetCashDrawer1Use = 0, False, True), Boolean), CType(IIf(Config.GetCashDrawer2Use = 0, False, True), Boolean),
                      CType(IIf(Config.GetLineDisplayUse = 0, False, True), Boolean), CType(IIf(Config.GetPosPrinter1Use = 0, False, True), Boolean),
                      CType(IIf(Config.GetPosPrinter2Use = 0, False, True), Boolean), CType(IIf(Config.GetPosPrinter3Use = 0, False, True), Boolean),
                      Config.GetPosPrinter23Name)

        If Me.CheckBox2.Checked <> CType(IIf(Config.GetOrderUse = 0, False, True), Boolean) Then
            Config.PutOrderUse(CType(IIf(Me.CheckBox2.Checked, 1, 0), Integer))
        End If
    End Sub

    ''' <summary>
    ''' Saves the PLU value and the two default tax settings, each written only when it differs from
    ''' the stored value.
    ''' </summary>
    Private Sub WriteConfig5()
        Dim i As Integer

        If Me.PrePluBox.Value <> Config.GetPrePlu.ToString Then Config.PutPrePlu(CType(Me.PrePluBox.Value, Integer))
        ' Each combo box's selected position is stored directly as the tax setting value.
        i = Me.CostTaxConfigDefaultComboBox.SelectedIndex
        If i <> Config.GetCostTaxConfigDefault Then Config.PutCostTaxConfigDefault(i)
        i = Me.PriceTaxConfigDefaultComboBox.SelectedIndex
        If i <> Config.GetPriceTaxConfigDefault Then Config.PutPriceTaxConfigDefault(i)
    End Sub


    ''' <summary>
    ''' Shows the current screen position of the mouse cursor in status bar slot 2 on every tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        WriteStatusBar(Windows.Forms.Cursor.Position.ToString, Color.Black, 2)
    End Sub

    ''' <summary>
    ''' Runs the same cursor-position display from the base form's one-second timer, but only while
    ''' timerOn is set.
    ''' </summary>
    Protected Overrides Sub Timer1sec()
        If Me.timerOn Then
            WriteStatusBar(Windows.Forms.Cursor.Position.ToString, Color.Black, 2)
        End If
    End Sub

    ''' <summary>
    ''' Enables the cursor readout only while the tab at index 3 is selected; on other tabs it
    ''' clears status bar slot 2 with a single space.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If CType(sender, TabControl).SelectedIndex = 3 Then
            Me.timerOn = True
        Else
            Me.timerOn = False
            WriteStatusBar(" ", Color.Black, 2)
        End If
    End Sub

    ''' <summary>
    ''' Opens a folder browser that starts at the current backup path and puts the chosen folder
    ''' into the text box only when the user confirms.
    ''' </summary>
    Private Sub BackupPathTextBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim DialogFolder As New Windows.Forms.FolderBrowserDialog

        DialogFolder.SelectedPath = Me.BackupPathTextBox.Text
        If DialogFolder.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Me.BackupPathTextBox.Text = DialogFolder.SelectedPath
        End If
        DialogFolder.Dispose()
    End Sub

    ''' <summary>
    ''' Lets the user pick a file for the access path box, starting from the path already entered;
    ''' cancelling leaves the text unchanged.
    ''' </summary>
    Private Sub ABCTextBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ABCTextBox.DoubleClick
        Dim DialogFile As New Windows.Forms.OpenFileDialog

        DialogFile.FileName = Me.ABCTextBox.Text
        If DialogFile.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Me.ABCTextBox.Text = DialogFile.FileName
        End If
        DialogFile.Dispose()
    End Sub

    ''' <summary>
    ''' Switches the sub-display to default mode at once, independent of the F10 register step, by
    ''' creating the empty marker file after the user confirms. The bold label then shows the active
    ''' mode. If the marker already exists, only a notice is shown.
    ''' </summary>
    Private Sub SubDisplayDefaultButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubDisplayDefaultButtonLabel.Click
        '環境設定\default\default ファイルがある場合、優先実行を設定しています
        Dim defaultPath As String

        defaultPath = My.Computer.FileSystem.CombinePath(Me.AppPath, ".\..\SubDisplayData\default\default")
        If My.Computer.FileSystem.FileExists(defaultPath) = False Then
            If MsgBoxForm.ShowBox(Me, Title, "デフォルトにしますか？" & vbCrLf & "実行すると登録(F10)に関係なく設定されます", "実行", "取消", 0, 0) = 1 Then

                ' File.Create needs the directory to exist, so the default folder is created
                ' first.
                If Not My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(defaultPath)) Then
                    Directory.CreateDirectory(System.IO.Path.GetDirectoryName(defaultPath))
                End If

                ' Only the file's existence matters, so the stream is opened and closed with
                ' nothing written to it.
                Using createFile As FileStream = File.Create(defaultPath)
                End Using
                SubDisplayEasyLabel.Font = New Font(SubDisplayEasyLabel.Font, FontStyle.Bold)
                SubDisplayProgLabel.Font = New Font(SubDisplayProgLabel.Font, FontStyle.Regular)
            End If
        Else
            MsgBoxForm.ShowBox(Me, Title, "デフォルトに設定されています", "了解", 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick an image, which is copied to the fixed name SubDisplay in the default
    ''' folder; the marker file is created if missing so default mode becomes active.
    ''' </summary>
    Private Sub SubDisplaySelectButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubDisplaySelectButtonLabel.Click
        Dim i As Integer
        Dim drv() As String
        Dim removableDISKPath As String
        Dim info As IO.DriveInfo
        Dim image_choice As String
        Dim defaultPath As String
        Dim openFile As OpenFileDialog
        Dim newPath As String

        removableDISKPath = ""
        drv = Environment.GetLogicalDrives
        If Not IsNothing(drv) AndAlso drv.Length > 0 Then
            ' Drives are scanned from last to first and every ready drive overwrites the starting
            ' folder, stopping at the first removable one. With C:, D: (fixed) and E: (removable),
            ' E: is chosen; with only C: and D: ready, the loop ends on C:.
            For i = drv.Length - 1 To 0 Step -1
                info = New IO.DriveInfo(drv(i))
                If info.IsReady Then
                    removableDISKPath = info.Name
                    Select Case info.DriveType
                        Case IO.DriveType.CDRom
                        Case IO.DriveType.Fixed
                        Case IO.DriveType.Network
                        Case IO.DriveType.NoRootDirectory
                        Case IO.DriveType.Ram
                        Case IO.DriveType.Removable
                            Exit For
                        Case IO.DriveType.Unknown
                    End Select
                End If
            Next
        End If

        image_choice = ""

        openFile = New OpenFileDialog()
        If Not IsNothing(removableDISKPath) AndAlso removableDISKPath.Length > 0 Then
            openFile.InitialDirectory = removableDISKPath
        End If
        openFile.Filter = "画像ファイル|*.bmp;*dib;*.jpg;*.jpg;*.jpeg;*.jp;*.jfif;*.gif;*.tif;*.tiff;*.png|すべてのファイル(*.*)|*.*"
        openFile.FilterIndex = 1
        openFile.Title = "画像ファイルを選択してください"
        openFile.RestoreDirectory = True
        ' image_choice stays empty when the dialog is cancelled, and the later block is then
        ' skipped.
        If openFile.ShowDialog() = DialogResult.OK Then
            image_choice = openFile.FileName
        End If

        If Not IsNothing(image_choice) AndAlso image_choice.Length > 0 Then
            newPath = My.Computer.FileSystem.CombinePath(Me.AppPath, ".\..\SubDisplayData\default\SubDisplay")
            If Not My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(newPath)) Then
                Directory.CreateDirectory(System.IO.Path.GetDirectoryName(newPath))
            End If
            ' The copy overwrites any earlier SubDisplay image, so only the most recently chosen
            ' image is kept.
            File.Copy(image_choice, newPath, True)

            '環境設定\default\default ファイルがない場合、ファイルを創る
            defaultPath = My.Computer.FileSystem.CombinePath(Me.AppPath, ".\..\SubDisplayData\default\default")
            If My.Computer.FileSystem.FileExists(defaultPath) = False Then
                Using createFile As FileStream = File.Create(defaultPath)
                End Using
            End If
        End If

    End Sub

    ''' <summary>
    ''' Switches the sub-display to priority execution at once, independent of the F10 register
    ''' step, by deleting the default marker file after confirmation and bolding the label for that
    ''' mode. If no marker exists, it only reports that this mode is already set.
    ''' </summary>
    Private Sub SubDisplayPictureVideoButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubDisplayPictureVideoButtonLabel.Click
        '環境設定\default\default ファイルがない場合、優先実行を設定しています
        Dim defaultPath As String

        defaultPath = My.Computer.FileSystem.CombinePath(Me.AppPath, ".\..\SubDisplayData\default\default")
        If My.Computer.FileSystem.FileExists(defaultPath) = True Then
            If MsgBoxForm.ShowBox(Me, Title, "優先実行にしますか？" & vbCrLf & "実行すると登録(F10)に関係なく設定されます", "実行", "取消", 0, 0) = 1 Then
                My.Computer.FileSystem.DeleteFile(defaultPath)
                SubDisplayProgLabel.Font = New Font(SubDisplayProgLabel.Font, FontStyle.Bold)
                SubDisplayEasyLabel.Font = New Font(SubDisplayEasyLabel.Font, FontStyle.Regular)
            End If
        Else
            MsgBoxForm.ShowBox(Me, Title, "優先実行に設定されています", "了解", 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Opens an Explorer window rooted at the picture folder; the folder is created first when it
    ''' is missing, and Explorer is started only if it now exists.
    ''' </summary>
    Private Sub SubDisplayOpenPictureButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubDisplayOpenPictureButtonLabel.Click
        Dim currentPath As String
        Dim picturePath As String

        currentPath = My.Computer.FileSystem.CombinePath(Me.AppPath, ".\..\SubDisplayData")
        picturePath = My.Computer.FileSystem.CombinePath(Me.AppPath, ".\..\SubDisplayData\picture")
        If My.Computer.FileSystem.DirectoryExists(picturePath) = True Then
            ' The /root switch makes Explorer show the folder as the top of the tree, and the path
            ' is quoted so that spaces in it survive.
            System.Diagnostics.Process.Start("EXPLORER.EXE", "/n, /root,""" & picturePath & """")
        Else
            My.Computer.FileSystem.CreateDirectory(picturePath)
            If My.Computer.FileSystem.DirectoryExists(picturePath) = True Then
                System.Diagnostics.Process.Start("EXPLORER.EXE", "/n, /root,""" & picturePath & """")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the video folder the same way as the picture folder, creating it first when it is
    ''' missing.
    ''' </summary>
    Private Sub SubDisplayOpenVideoButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubDisplayOpenVideoButtonLabel.Click
        Dim videoPath As String

        videoPath = My.Computer.FileSystem.CombinePath(Me.AppPath, ".\..\SubDisplayData\video")
        If My.Computer.FileSystem.DirectoryExists(videoPath) = True Then
            System.Diagnostics.Process.Start("EXPLORER.EXE", "/n, /root,""" & videoPath & """")
        Else
            My.Computer.FileSystem.CreateDirectory(videoPath)
            If My.Computer.FileSystem.DirectoryExists(videoPath) = True Then
                System.Diagnostics.Process.Start("EXPLORER.EXE", "/n, /root,""" & videoPath & """")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints a sample slip filled with placeholder text and maximum-width numbers such as
    ''' 99999999, so the layout can be checked before saving. The printer type box chooses the
    ''' printer class.
    ''' </summary>
    Private Sub PreviewButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviewButtonLabel.Click
        Dim modelType As String
        Dim printerName As String
        Dim customerCost As Double
        Dim customerName As String
        Dim customerPhoneNo As String
        Dim customerAddress As String
        Dim customerAddress2 As String
        Dim staffCost As Double
        Dim currentDate As DateTime
        Dim transactionTitle() As String
        Dim transactionCost() As Double
        Dim transactionCount() As Double
        Dim transactionNo() As Integer
        Dim transactionStaff() As Integer
        Dim transactionQty() As Double
        Dim transactionPLU() As Integer
        Dim transactionTax() As String
        Dim transactionTaxkbn() As Integer
        Dim amount As Double
        Dim customerNote As String

        modelType = Me.PrinterTypeDigitBox.Value
        printerName = Me.PrinterNameTextBox.Text

        customerCost = 99999999
        customerName = "お得意先様名称"
        customerPhoneNo = "XXXX-(XX)-XXXX"
        customerAddress = "○○市□□町"
        customerAddress2 = "△△マンション××号室"
        staffCost = 99999999
        currentDate = Now
        ReDim transactionTitle(0)
        transactionTitle(0) = "商品名称"
        ReDim transactionNo(0)
        transactionNo(0) = 9999
        ReDim transactionStaff(0)
        transactionStaff(0) = 9999
        ReDim transactionCost(0)
        transactionCost(0) = 99999999
        ReDim transactionQty(0)
        transactionQty(0) = 999999
        ReDim transactionPLU(0)
        transactionPLU(0) = 9999
        ReDim transactionCount(0)
        transactionCount(0) = 999999
        ReDim transactionTax(0)
        transactionTax(0) = "税"
        ReDim transactionTaxkbn(0)
        transactionTaxkbn(0) = 24
        amount = 99999999
        customerNote = "各伝票ごとに備考を記入することができます"

        ' A type of "VP880" or "1" selects VP880 with a single slip image; any other value selects
        ' Printer2, which is given four slip images. The shared image paths are set before the
        ' printer object is created, and the same placeholder amount fills all six amount
        ' arguments.
        If modelType = "VP880" OrElse modelType = "1" Then
            VP880.OutSlipPath0(Me.AppPath & ".\..\img\outslip0.bmp")
            Dim p As New VP880
            p.Start1(customerCost, customerName, customerPhoneNo, customerAddress, customerAddress2, staffCost, currentDate.Date, transactionTitle, transactionNo, transactionStaff, transactionCost, transactionQty, transactionPLU, transactionCount, transactionTax, amount, amount, amount _
                                 , amount, amount, amount, customerNote, Me, 0)
        Else
            Printer2.OutSlipPath1(Me.AppPath & ".\..\img\outslip1.bmp")
            Printer2.OutSlipPath2(Me.AppPath & ".\..\img\outslip2.bmp")
            Printer2.OutSlipPath3(Me.AppPath & ".\..\img\outslip3.bmp")
            Printer2.OutSlipPath4(Me.AppPath & ".\..\img\outslip4.bmp")
            Dim p As New Printer2
            p.Start1(customerCost, customerName, customerPhoneNo, customerAddress, customerAddress2, staffCost, currentDate.Date, transactionTitle, transactionNo, transactionStaff, transactionCost, transactionQty, transactionPLU, transactionCount, transactionTax, amount, amount, amount _
                      , amount, amount, amount, customerNote, Me, 0)
        End If
    End Sub

    ''' <summary>
    ''' Opens the printer selection form with the current name; only when ShowForm returns 0 is the
    ''' value then held in printerName copied back into the box.
    ''' </summary>
    Private Sub PrinterButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrinterButtonLabel.Click
        Dim printerName As String

        printerName = Me.PrinterNameTextBox.Text
        If SelectPrinterForm.ShowForm(Me, printerName) = 0 Then
            Me.PrinterNameTextBox.Text = printerName
        End If
    End Sub

    ''' <summary>
    ''' Does the same as the first printer button, for the printer 2/3 name box.
    ''' </summary>
    Private Sub PrinterButtonLabel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrinterButtonLabel2.Click
        Dim printerName As String

        printerName = Me.Printer23NameTextBox.Text
        If SelectPrinterForm.ShowForm(Me, printerName) = 0 Then
            Me.Printer23NameTextBox.Text = printerName
        End If
    End Sub

End Class
