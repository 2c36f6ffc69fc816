' Identifies the physical disk behind a drive letter through WMI and turns it into identity
' strings and a cert.key file. Each lookup walks Win32_DiskDrive, then its partitions, then their
' logical disks, until a logical disk's DeviceID equals the normalized letter such as "E:".
' GetUSBVendorProductSerialID chains GetUSBDeviceInstancePath into GetUSBDeviceInstanceID to reach
' the parent USB device ID, then cuts the vendor ID, product ID and serial out of it. The write
' methods store those three parts in cert.key on the same drive, and ReadCertFile reads back the
' copy that WriteCertFile2 produces. All members are Shared and keep no state between calls.
Imports System.Management
Imports System.IO

Public Class Cert
    ''' <summary>
    ''' 指定したドライブのデバイスIDをしらべ、そのデバイスが接続されている
    ''' USBコネクタのデバイスIDを返す
    ''' </summary>
    ''' <param name="driveLetter">調べたいドライブの文字</param>
    ''' <returns>USBデバイスのデバイスインスタンスID。 見つからなかった場合は「Nothing」を返す。</returns>
    ''' <remarks>「DriveInfo」クラスの「Name」プロパティで取得できる文字列など</remarks>
    Public Overloads Shared Function GetUSBDeviceInstancePath(ByVal driveLetter As String) As String
        Dim strReturn As String = Nothing
        Dim deviceObject As ManagementObject = Nothing
        Dim partitionObject As ManagementObject = Nothing
        Dim logicalDiskObject As ManagementObject = Nothing
        Dim deviceid As String = Nothing
        ' There is no Catch block, so WMI exceptions reach the caller; the Finally only clears the
        ' loop variables.
        Try
            ' Nothing or empty input skips the search and returns Nothing. The letter is reduced
            ' to the "X:" form that Win32_LogicalDisk uses as its DeviceID, so "e", "E:" and "E:\"
            ' all become "E:".
            If Not driveLetter Is Nothing AndAlso driveLetter.Length > 0 Then
                ' 大文字にする
                driveLetter = driveLetter.ToUpper()
                If Not driveLetter.IndexOf(":") >= 0 Then
                    ' コロンがない場合は付加する
                    driveLetter += ":"
                Else
                    ' コロンがある場合、コロンより左の値にする
                    driveLetter = driveLetter.Substring(0, driveLetter.IndexOf(":") + 1)
                End If
                For Each deviceObject In New ManagementObjectSearcher(
                 "SELECT * FROM Win32_DiskDrive").Get()
                    'ディスクに関連付けられたパーティションを列挙する
                    deviceid = Replace(deviceObject.Properties("DeviceID").Value.ToString(), "\", "\\")
                    For Each partitionObject In New ManagementObjectSearcher(
                     "ASSOCIATORS OF {Win32_DiskDrive.DeviceID=""" + deviceid + """} " +
                     "WHERE AssocClass = Win32_DiskDriveToDiskPartition").Get()
                        'パーティションに関連付けられた論理ディスクを列挙する
                        For Each logicalDiskObject In New ManagementObjectSearcher(
                        "ASSOCIATORS OF {Win32_DiskPartition.DeviceID=""" + partitionObject.Properties("DeviceID").Value.ToString() + """} " +
                        "WHERE AssocClass = Win32_LogicalDiskToPartition").Get()
                            'ドライブレターを確認する
                            If logicalDiskObject.Properties("DeviceID").Value.ToString() = driveLetter Then
                                ' The first match wins and returns the PNPDeviceID of the whole
                                ' disk, whatever its interface; nothing here checks for USB.
                                Return deviceObject.Properties("PNPDeviceID").Value.ToString()
                            End If
                        Next
                    Next
                Next
            End If
        Finally
            deviceObject = Nothing
            partitionObject = Nothing
            logicalDiskObject = Nothing
        End Try

        ' Reached only when no logical disk matched the letter, so the result is Nothing.
        Return strReturn
    End Function

    ''' <summary>
    ''' Maps a disk's PNPDeviceID to the PnP entity whose Service equals the path's first segment
    ''' and whose third ID segment appears inside the path's last segment. It returns that entity's
    ''' PNPDeviceID, or Nothing when none matches.
    ''' </summary>
    Public Overloads Shared Function GetUSBDeviceInstanceID(ByVal path As String) As String
        Dim obj As ManagementObject = Nothing
        Dim splitPath() As String
        Dim splitDeviceID() As String
        Dim strReturn As String = Nothing
        Try
            splitPath = Split(path, "\")

            ' Only a three-segment path is searched. A Nothing or empty path splits into one empty
            ' segment, so an unfound result from GetUSBDeviceInstancePath can be passed straight
            ' in and yields Nothing.
            If UBound(splitPath) = 2 Then
                Dim devicePath As String = ""
                For Each obj In New ManagementObjectSearcher(
                 "SELECT * FROM Win32_PnPEntity").Get()
                    ' Entities with no Service value are skipped before the compare, since
                    ' ToString on Nothing would throw.
                    If Not obj.Properties("Service").Value Is Nothing AndAlso obj.Properties("Service").Value.ToString() = splitPath(0) Then
                        splitDeviceID = Split(obj.Properties("PNPDeviceID").Value.ToString(), "\")
                        If UBound(splitDeviceID) = 2 Then
                            ' This is containment, not equality: for the path A\B\X1&0, an entity
                            ' with the ID P\Q\X1 matches because X1 lies inside X1&0. The first
                            ' matching entity in WMI order is returned.
                            If InStr(splitPath(UBound(splitPath)), splitDeviceID(2)) > 0 Then
                                Return obj.Properties("PNPDeviceID").Value.ToString()
                            End If
                        End If
                    End If
                Next
            End If
        Finally
            obj = Nothing
            splitPath = Nothing
            splitDeviceID = Nothing
        End Try
        Return strReturn
    End Function
    ''' <summary>
    ''' Reads VolumeSerialNumber from the Win32_LogicalDisk bound directly by its "X:" key instead
    ''' of by a search. Any exception, such as an unknown drive or a Nothing serial value, is
    ''' caught, and returnText is returned as it stood: Nothing unless the serial had already been
    ''' read.
    ''' </summary>
    Public Overloads Shared Function GetVolumeSerialNumber(driveLetter As String) As String
        Dim returnText As String = Nothing
        Dim obj As ManagementObject = Nothing
        Dim objc As ManagementObject = Nothing
        Dim getProperties As ManagementObject = Nothing
        Dim deviceid As String = Nothing
        Dim objp As ManagementObject
        Dim props As PropertyData
        Dim propsText As String
        Try
            If Not driveLetter Is Nothing AndAlso driveLetter.Length > 0 Then
                ' 大文字にする
                driveLetter = driveLetter.ToUpper()
                If Not driveLetter.IndexOf(":") >= 0 Then
                    ' コロンがない場合は付加する
                    driveLetter += ":"
                Else
                    ' コロンがある場合、コロンより左の値にする
                    driveLetter = driveLetter.Substring(0, driveLetter.IndexOf(":") + 1)
                End If
                objp = New ManagementObject("Win32_LogicalDisk.DeviceID=""" + driveLetter + """")
                propsText = ""
                'Win32_LogicalDisk のプロパティ一覧を取得する
                For Each props In objp.Properties
                    If props.Name = "VolumeSerialNumber" Then
                        returnText = props.Value.ToString()
                    Else
                        If props.Value Is Nothing Then
                            propsText = propsText + props.Name.ToString() + vbNewLine
                        Else
                            propsText = propsText + props.Name.ToString() + ":" + props.Value.ToString() + vbNewLine
                        End If
                    End If
                Next
            End If
        Catch ex As Exception

        Finally
            obj = Nothing
            objc = Nothing
            getProperties = Nothing
        End Try
        Return returnText
    End Function
    ''' <summary>
    ''' Joins the four-character vendor ID, the four-character product ID and the serial segment
    ''' with no separator, so USB\VID_1234&amp;PID_5678\ABC99 gives 12345678ABC99. Callers split it
    ''' back with Substring(0,4), Substring(4,4) and Substring(8), so those fixed widths must hold.
    ''' </summary>
    Public Overloads Shared Function GetUSBVendorProductSerialID(driveLetter As String) As String
        Dim Text As String = Nothing
        Dim deviceInstancePath As String = GetUSBDeviceInstancePath(driveLetter)
        Dim deviceInstanceID As String = GetUSBDeviceInstanceID(deviceInstancePath)
        Dim dsIndex As Integer = 0
        Dim list() As String = Nothing
        Dim venderID As String = Nothing
        Dim productID As String = Nothing
        '取得できた値からVID、PID、シリアルNoを取得し出力する
        dsIndex = InStr(deviceInstanceID, "VID_")
        If dsIndex > 0 Then
            venderID = Mid(deviceInstanceID, dsIndex + 4, 4)
            dsIndex = InStr(deviceInstanceID, "PID_")
            If dsIndex > 0 Then
                productID = Mid(deviceInstanceID, dsIndex + 4, 4)
                list = Split(deviceInstanceID, "\")
                ' The serial is the third backslash segment; an ID with any other segment count
                ' gives Nothing.
                If UBound(list) = 2 Then
                    Text = venderID + productID + list(2)
                End If
            End If
        End If
        Return Text
    End Function
    ''' <summary>
    ''' Builds a comma-separated description of the drive's disk for the drive list. USB disks give
    ''' USBHDD (fixed) or USB, then vendor ID, product ID, USB serial, Caption, disk SerialNumber
    ''' and volume serial. Other disks give HDD with SystemName, or SD, then Caption, SerialNumber
    ''' and volume serial. It returns Nothing for empty input or an unmatched letter.
    ''' </summary>
    Public Overloads Shared Function GetVendorProductSerialID(driveLetter As String) As String
        Dim returnText As String = Nothing
        Dim obj As ManagementObject = Nothing
        Dim objp As ManagementObject = Nothing
        Dim objc As ManagementObject = Nothing
        Dim deviceid As String = Nothing

        Try
            If Not driveLetter Is Nothing AndAlso driveLetter.Length > 0 Then
                ' 大文字にする
                driveLetter = driveLetter.ToUpper()
                If Not driveLetter.IndexOf(":") >= 0 Then
                    ' コロンがない場合は付加する
                    driveLetter += ":"
                Else
                    ' コロンがある場合、コロンより左の値にする
                    driveLetter = driveLetter.Substring(0, driveLetter.IndexOf(":") + 1)
                End If
                For Each obj In New ManagementObjectSearcher(
                 "SELECT * FROM Win32_DiskDrive").Get()
                    deviceid = Replace(obj.Properties("DeviceID").Value.ToString(), "\", "\\")
                    For Each objp In New ManagementObjectSearcher(
                         "ASSOCIATORS OF {Win32_DiskDrive.DeviceID=""" + deviceid + """} " +
                         "WHERE AssocClass = Win32_DiskDriveToDiskPartition").Get()
                        ' Partitions without a DeviceID are skipped, because that value is needed
                        ' to build the next query.
                        If Not objp Is Nothing AndAlso Not objp("DeviceID") Is Nothing Then
                            For Each objc In New ManagementObjectSearcher(
                            "ASSOCIATORS OF {Win32_DiskPartition.DeviceID=""" + objp.Properties("DeviceID").Value.ToString() + """} " +
                            "WHERE AssocClass = Win32_LogicalDiskToPartition").Get()
                                If objc.Properties("DeviceID").Value.ToString() = driveLetter Then
                                    ' The interface type, not the drive type, picks the USB
                                    ' layout; DriveInfo then only chooses between the fixed-disk
                                    ' label and the plain one.
                                    If obj.Properties("InterfaceType").Value.ToString() = "USB" Then
                                        ' The disk found by this walk is reused directly, so its
                                        ' PNPDeviceID goes straight to GetUSBDeviceInstanceID.
                                        Dim deviceInstanceID As String = GetUSBDeviceInstanceID(obj.Properties("PNPDeviceID").Value.ToString())
                                        Dim dsIndex As Integer = 0
                                        Dim list() As String = Nothing
                                        Dim venderID As String = Nothing
                                        Dim productID As String = Nothing
                                        '取得できた値からVID、PID、シリアルNoを取得し出力する
                                        dsIndex = InStr(deviceInstanceID, "VID_")
                                        If dsIndex > 0 Then
                                            venderID = Mid(deviceInstanceID, dsIndex + 4, 4)
                                        Else
                                            ' Without VID_ the method returns Nothing at once;
                                            ' without PID_ or three segments it reaches the Return
                                            ' below still holding Nothing.
                                            Return returnText
                                        End If
                                        dsIndex = InStr(deviceInstanceID, "PID_")
                                        If dsIndex > 0 Then
                                            productID = Mid(deviceInstanceID, dsIndex + 4, 4)
                                            list = Split(deviceInstanceID, "\")
                                            If UBound(list) = 2 Then
                                                '出力
                                                Dim di As New System.IO.DriveInfo(driveLetter)
                                                If di.DriveType = System.IO.DriveType.Fixed Then
                                                    ' A Nothing volume serial concatenates as empty and
                                                    ' leaves the last field blank, while a Nothing
                                                    ' Caption or SerialNumber throws, and no Catch here
                                                    ' stops it.
                                                    returnText = "USBHDD," + _
                                                                venderID + "," + _
                                                                productID + "," + _
                                                                list(2) + "," + _
                                                                obj.Properties("Caption").Value.ToString() + "," + _
                                                                obj.Properties("SerialNumber").Value.ToString() + "," + _
                                                                GetVolumeSerialNumber(driveLetter)
                                                Else
                                                    returnText = "USB," + _
                                                                venderID + "," + _
                                                                productID + "," + _
                                                                list(2) + "," + _
                                                                obj.Properties("Caption").Value.ToString() + "," + _
                                                                obj.Properties("SerialNumber").Value.ToString() + "," + _
                                                                GetVolumeSerialNumber(driveLetter)
                                                End If

                                            End If
                                        End If
                                    Else
                                        Dim di As New System.IO.DriveInfo(driveLetter)
                                        If di.DriveType = System.IO.DriveType.Fixed Then
                                            returnText = "HDD," + _
                                                        obj.Properties("SystemName").Value.ToString() + "," + _
                                                        obj.Properties("Caption").Value.ToString() + "," + _
                                                        obj.Properties("SerialNumber").Value.ToString() + "," + _
                                                        GetVolumeSerialNumber(driveLetter)

                                        Else
                                            returnText = "SD," + _
                                                        obj.Properties("Caption").Value.ToString() + "," + _
                                                        obj.Properties("SerialNumber").Value.ToString() + "," + _
                                                        GetVolumeSerialNumber(driveLetter)
                                        End If
                                    End If
                                    ' Returns at the first matching logical disk, even when no
                                    ' string was built.
                                    Return returnText
                                End If
                            Next

                        End If
                    Next

                Next

            End If
        Finally
            obj = Nothing
            objp = Nothing
            objc = Nothing
        End Try
        Return returnText
    End Function
    ''' <summary>
    ''' Writes three labelled lines to cert.key at the drive root through
    ''' FileIO.PutToIniFileBinFromString with the password. It returns 0 only when that call returns
    ''' 0, and 1 otherwise, including when no USB identity is found. This path differs from the one
    ''' ReadCertFile reads.
    ''' </summary>
    Public Overloads Shared Function WriteCertFile1(driveLetter As String, password As String) As Integer
        Dim returnValue As Integer = 1
        Dim key As String = GetUSBVendorProductSerialID(driveLetter)
        If key IsNot Nothing Then
            Dim data As String = "VendorID:" + key.Substring(0, 4) + vbCrLf +
                                 "ProductID:" + key.Substring(4, 4) + vbCrLf +
                                 "S/N:" + key.Substring(8) + vbCrLf
            Dim path As String = driveLetter + "\" + "cert.key"
            If FileIO.PutToIniFileBinFromString(data, path, password) = 0 Then
                returnValue = 0
            End If
        End If
        Return returnValue
    End Function
    Public Overloads Shared Function WriteCertFile2(driveLetter As String, password As String) As Integer
        Dim returnValue As Integer = 1
        Dim key As String = GetUSBVendorProductSerialID(driveLetter)
        ' A length above 8 guarantees a non-empty serial after the eight fixed ID characters.
        If key IsNot Nothing AndAlso key.Length > 8 Then
            Dim vendorID As String = key.Substring(0, 4)
            Dim productID As String = key.Substring(4, 4)
            Dim serialNumber As String = key.Substring(8)
            ' The file goes under \POS\data on the same drive, which is the path ReadCertFile
            ' reads.
            Dim path As String = driveLetter + "\POS\data\" + "cert.key"
            Call ConfigFileIO.WriteBinIniFile("Cert", "VendorID", vendorID, path, password)
            Call ConfigFileIO.WriteBinIniFile("Cert", "ProductID", productID, path, password)
            Call ConfigFileIO.WriteBinIniFile("Cert", "SerialNumber", serialNumber, path, password)
            ' Set once the three writes are issued, whatever they return.
            returnValue = 0
        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' Always returns 0. The data argument is handed to FileIO.GetFromBinIniFileToString, so it
    ''' holds whatever that call leaves in it for the POS\data copy.
    ''' </summary>
    Public Overloads Shared Function ReadCertFile(driveLetter As String, password As String, ByRef data As String) As Integer
        Dim returnValue As Integer = 1
        Dim path As String = driveLetter + "\POS\data\" + "cert.key"
        Call FileIO.GetFromBinIniFileToString(data, path, password)
        returnValue = 0
        Return returnValue
    End Function

End Class
