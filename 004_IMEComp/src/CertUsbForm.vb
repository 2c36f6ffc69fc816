' Lets an operator pick a drive, see its identity string, and write or read its cert.key; it can
' also encrypt a date with the shared keyPassword. Load fills ListBox1 with each drive's "X:"
' prefix plus a label, and the buttons and double-clicks cut that prefix back out of the selected
' entry. ShowForm reuses one Shared instance.
Imports Cert
Imports System.Windows.Forms
Imports System.Management

Public Class CertUsbForm

    ''' <summary>
    ''' Holds the only open instance. FormClosed clears it, so ShowForm builds a fresh form after a
    ''' close.
    ''' </summary>
    Private Shared _form As Form = Nothing

    Private Shared keyPassword As String = "YOUR_CERT_KEY_PASSWORD"

    Public Shared Sub ShowForm()

        ' A disposed reference counts as closed, so the form is recreated rather than activated.
        If _form Is Nothing OrElse (_form IsNot Nothing AndAlso _form.IsDisposed) Then

            _form = New CertUsbForm
            _form.Show()
        Else
            _form.Activate()

        End If
    End Sub

    Private Sub CertUsbForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim type As String
        For Each dl As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()
            type = ""
            Select Case dl.DriveType
                Case System.IO.DriveType.CDRom
                    type = "光ディスクドライブ(CD-ROM,DVD-ROMなど)"
                    type = "(CDやDVDなど)"
                Case System.IO.DriveType.Fixed
                    type = "固定ディスク"
                    type = "ハードディスク"
                    ' Fixed and removable drives get their identity string through a WMI walk,
                    ' which Button1 later inspects; other drive types show only a label.
                    type = "(HD) " & GetID(dl.Name)
                Case System.IO.DriveType.Network
                    type = "ネットワークドライブ"
                Case System.IO.DriveType.NoRootDirectory
                    type = "ルートディレクトリがない"
                Case System.IO.DriveType.Ram
                    type = "RAMディスク"
                Case System.IO.DriveType.Removable
                    type = "リムーバブルストレージデバイスフロッピーディスクドライブ、USBフラッシュドライブなど"
                    type = "(FDやUSB) " & GetID(dl.Name)
                Case System.IO.DriveType.Unknown
                    type = "不明"
            End Select
            ' Every entry starts with the letter and colon, such as "E:", which the handlers
            ' recover with IndexOf(":").
            ListBox1.Items.Add(dl.Name.Substring(0, dl.Name.IndexOf(":") + 1) & type)
        Next dl

    End Sub

    Private Sub CertUsbForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        If _form IsNot Nothing AndAlso Not _form.IsDisposed Then

            _form = Nothing
        End If


    End Sub

#Region "メンバー関数"
    ''' <summary>
    ''' Renders the packed ID as labelled fields, and returns Nothing unless a serial follows the
    ''' eight ID characters.
    ''' </summary>
    Private Function GetUSBID(driveLetter As String) As String

        Dim USBID As String = Nothing
        Dim DeviceID As String = GetUSBVendorProductSerialID(driveLetter)
        If DeviceID IsNot Nothing AndAlso DeviceID.Length > 8 Then

            USBID = "VendorID:" + DeviceID.Substring(0, 4) + _
                " ProductID:" + DeviceID.Substring(4, 4) + _
                " S/N:" + DeviceID.Substring(8)
        End If
        Return USBID
    End Function

    Private Function GetID(driveLetter As String) As String

        Dim USBID As String = Nothing
        USBID = GetVendorProductSerialID(driveLetter)

        Return USBID
    End Function
#End Region

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.SelectedIndex > -1 Then
            Dim driveText As String = ListBox1.Items(ListBox1.SelectedIndex).ToString()
            ' The test passes any entry with USB after its first character, which includes every
            ' removable label, and WriteCertFile2 then returns 1 when no USB identity is found. A
            ' message of o or x reports the result.
            If driveText.IndexOf("USB") > 0 Then
                If WriteCertFile2(driveText.Substring(0, driveText.IndexOf(":") + 1), keyPassword) = 0 Then
                    MsgBox("o")
                Else
                    MsgBox("x")
                End If
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim obj As ManagementObject
        Dim moc As ManagementObjectCollection
        Dim mos As ManagementObjectSearcher
        Dim captions As String
        ' Encrypts the day after the picked date at midnight as yyyyMMddHHmmss, so the time digits
        ' are always zero. Double-clicking TextBox1 decrypts it with the same password.
        TextBox1.Text = Encrypt.EncryptString(DateTimePicker1.Value.Date.AddDays(1).ToString("yyyyMMddHHmmss"), keyPassword)
        mos = New ManagementObjectSearcher()
        captions = Nothing
        mos.Query.QueryString = "SELECT * FROM Win32_DiskDrive"
        moc = mos.Get()
        For Each obj In moc
            ' For each disk drive, lists its DeviceID, PNPDeviceID and SerialNumber under the
            ' labels shown.
            captions = captions _
                & "製造元：" & obj("DeviceID").ToString _
                & vbCrLf & "製品名：" & obj("PNPDeviceID").ToString _
                & vbCrLf & "バージョン：" & obj("SerialNumber").ToString
        Next
        MsgBox("このクラスのCaptionプロパティ値の一覧です。" & vbCrLf & vbCrLf & captions)

        mos = Nothing
        moc = Nothing
        obj = Nothing
    End Sub

    Private Sub TextBox1_DoubleClick(sender As Object, e As EventArgs) Handles TextBox1.DoubleClick
        If TextBox1.Text.Length > 0 Then
            MsgBox(Encrypt.DecryptString(TextBox1.Text, keyPassword))
        End If
    End Sub

    Private Sub TextBox2_DoubleClick(sender As Object, e As EventArgs) Handles TextBox2.DoubleClick
        If ListBox1.SelectedIndex > -1 Then
            Dim data As String = ""
            ' Reads the POS\data copy that Button1 writes on the selected drive.
            If ReadCertFile(ListBox1.Items(ListBox1.SelectedIndex).ToString.Substring(0, ListBox1.Items(ListBox1.SelectedIndex).ToString.IndexOf(":") + 1), keyPassword, data) = 0 Then
                TextBox2.Text = data
            Else
                TextBox2.Text = ""
            End If
        End If
    End Sub

    Private Sub ListBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseClick
        If ListBox1.SelectedIndex > -1 Then
            ' Copies the whole entry, identity string included.
            Clipboard.SetText(ListBox1.SelectedItem.ToString)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
    End Sub
End Class
