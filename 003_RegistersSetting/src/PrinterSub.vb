' Wraps the Windows print spooler (winspool.drv) to read a printer's PRINTER_INFO_2 settings and
' to cancel the documents queued on a named printer. GetPrinterInfo and PrnCanSub follow the same
' handle pattern: OpenPrinter, a sizing call with an empty buffer, a second call with a buffer of
' the reported size, then ClosePrinter. During cancellation, Data_to_Deserial cuts the raw
' EnumJobs byte buffer into JOB_INFO_2 records, and each job id goes to SetJob. The remaining
' helpers turn native string addresses into .NET strings, trimmed at the first null character.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing.Printing
Public Class PrinterSub
    ''' <summary>
    ''' Layout of an EnumJobs level-1 record; the string members are 32-bit addresses held as
    ''' numbers, not marshalled as strings.
    ''' </summary>
    Public Structure JOB_INFO_1
        Dim JobId As Int32
        Dim pPrinterName As Int32
        Dim pMachineName As Int32
        Dim pUserName As Int32
        Dim pDocument As Int32
        Dim pDatatype As Int32
        Dim pStatus As Int32
        Dim Status As Int32
        Dim Priority As Int32
        Dim Position As Int32
        Dim TotalPages As Int32
        Dim PagesPrinted As Int32
        Dim Submitted As SYSTEMTIME
    End Structure
    Public Structure PRINTER_DEFAULTS
        Dim pDatatype As String
        Dim pDevMode As Long
        Dim DesiredAccess As Long
    End Structure
    ''' <summary>
    ''' Copies Length raw bytes from Source onto Destination; the ByRef JOB_INFO_1 lets a block of
    ''' bytes be laid directly over the structure.
    ''' </summary>
    Public Declare Sub MoveMemory Lib "kernel32.dll" _
Alias "RtlMoveMemory" (ByRef Destination As JOB_INFO_1, ByRef Source As IntPtr, ByVal Length As Int32)

    Public Declare Auto Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinter" (ByVal pPrinterName As String, ByRef phPrinter As IntPtr, ByVal pDefault As IntPtr) As Int32
    Public Declare Auto Function ClosePrinter Lib "winspool.drv" Alias "ClosePrinter" (ByVal hPrinter As IntPtr) As Int32
    ''' <summary>
    ''' Level picks the record layout written to pJob (1 or 2); pcbNeeded reports the bytes the full
    ''' result needs, and pcReturned reports the number of records written.
    ''' </summary>
    Public Declare Function EnumJobs Lib "winspool.drv" Alias "EnumJobsA" (ByVal hPrinter As IntPtr, ByVal FirstJob As Int32, ByVal NoJobs As Int32, ByVal Level As Int32, ByVal pJob() As Byte, ByVal cdBuf As Int32, ByRef pcbNeeded As Int32, ByRef pcReturned As Int32) As Int32
    ''' <summary>
    ''' SetJob1 and SetJob2 bind the same SetJobA entry point and differ only in which record
    ''' structure is passed by reference.
    ''' </summary>
    Public Declare Auto Function SetJob1 Lib "winspool.drv" Alias "SetJobA" (ByVal hPrinter As IntPtr, ByVal JobId As Int32, ByVal Level As Int32, ByRef pJob As JOB_INFO_1, ByVal Command As Int32) As Boolean
    Public Declare Auto Function SetJob2 Lib "winspool.drv" Alias "SetJobA" (ByVal hPrinter As IntPtr, ByVal JobId As Int32, ByVal Level As Int32, ByRef pJob As JOB_INFO_2, ByVal Command As Int32) As Boolean

    Public Const JOB_CONTROL_CANCEL As Long = 3

    Public Const PRINTER_ACCESS_ADMINISTER As Long = &H4
    Public Const PRINTER_ACCESS_USE As Long = &H8
    Public Const STANDARD_RIGHTS_REQUIRED As Long = &HF0000
    ''' <summary>
    ''' Combined mask: &amp;HF0000 Or &amp;H4 Or &amp;H8 = &amp;HF000C.
    ''' </summary>
    Public Const PRINTER_ALL_ACCESS As Long = (STANDARD_RIGHTS_REQUIRED Or PRINTER_ACCESS_ADMINISTER Or PRINTER_ACCESS_USE)

    <VBFixedString(64)> Public strJobInfo1Document As String
    <VBFixedString(64)> Public strJobInfo1UserNameBuffer As String

    Public Declare Auto Function lstrcpy Lib "kernel32.dll" Alias "lstrcpyA" (<Out(), MarshalAs(UnmanagedType.LPStr)> ByVal lpString1 As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString2 As String) As Long

    ''' <summary>
    ''' Bit flags of a job's status; one value can carry several at once, so test each with And.
    ''' </summary>
    Public Const JOB_STATUS_PAUSED As Long = &H1
    Public Const JOB_STATUS_ERROR As Long = &H2
    Public Const JOB_STATUS_DELETING As Long = &H4
    Public Const JOB_STATUS_SPOOLING As Long = &H8
    Public Const JOB_STATUS_PRINTING As Long = &H10
    Public Const JOB_STATUS_OFFLINE As Long = &H20
    Public Const JOB_STATUS_PAPEROUT As Long = &H40
    Public Const JOB_STATUS_PRINTED As Long = &H80
    Public Const JOB_STATUS_DELETED As Long = &H100
    Public Const JOB_STATUS_BLOCKED_DEVQ As Long = &H200
    Public Const JOB_STATUS_USER_INTERVENTION As Long = &H400
    Public Const JOB_STATUS_RESTART As Long = &H800

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Structure SYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayOfWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure
    ''' <summary>
    ''' Level-2 job record with pointer members held as 32-bit Integers; Marshal.SizeOf of this type
    ''' is the stride used to step through the EnumJobs buffer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Structure JOB_INFO_2
        Public PrinterJobId As Integer
        Public pPrinterName As Integer
        Public PrinterName As Integer
        Public PrinterUserName As Integer
        Public PrinterDocument As Integer
        Public PrinterNotifyName As Integer
        Public PrinterDatatype As Integer
        Public PrintProcessor As Integer
        Public PrinterParameters As Integer
        Public PrinterDriverName As Integer
        Public PrinterDevMode As Integer
        Public PrinterStatus As Integer
        Public PrinterSecurityDescriptor As Integer
        Public pStatus As Integer
        Public PrinterPriority As Integer
        Public Position As Integer
        Public StartTime As Integer
        Public UntilTime As Integer
        Public TotalPages As Integer
        Public Size As Integer
        Public Submitted As SYSTEMTIME
        Public time As Integer
        Public PagesPrinted As Integer
    End Structure
    ''' <summary>
    ''' SetLastError lets the failure path read this call's error code through
    ''' Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImport("winspool.drv", SetLastError:=True)> _
        Private Shared Function GetPrinter(ByVal hPrinter As IntPtr, _
                                           ByVal dwLevel As Int32, _
                                           ByVal pPrinter As IntPtr, _
                                           ByVal cbBuf As Int32, _
                                           ByRef pcbNeeded As Int32) As Boolean
    End Function
    Public Structure PRINTER_INFO_2
        Public pServerName As String
        Public pPrinterName As String
        Public pShareName As String
        Public pPortName As String
        Public pDriverName As String
        Public pComment As String
        Public pLocation As String
        Public pDevMode As IntPtr
        Public pSepFile As String
        Public pPrintProcessor As String
        Public pDatatype As String
        Public pParameters As String
        Public pSecurityDescriptor As IntPtr
        Public Attributes As UInteger
        Public Priority As UInteger
        Public DefaultPriority As UInteger
        Public StartTime As UInteger
        Public UntilTime As UInteger
        Public Status As UInteger
        Public cJobs As UInteger
        Public AveragePPM As UInteger
    End Structure

    ''' <summary>
    ''' Two-call pattern: ask for the size, allocate that many unmanaged bytes, fill them, then copy
    ''' the result into a managed structure.
    ''' </summary>
    Public Shared Function GetPrinterInfo(ByVal printerName As String) As PRINTER_INFO_2
        '使用するプリンタごとに「プリンタ名取得」のパラメータを与えて実行する。


        Dim hPrinter As IntPtr
        ' Throws before the Try block, so a failed open leaves no handle for Finally to close.
        If OpenPrinter(printerName, hPrinter, IntPtr.Zero) = 0 Then Throw New Win32Exception(Marshal.GetLastWin32Error())
        Dim needed As Integer
        Dim pPrinterBuf As IntPtr = IntPtr.Zero

        Try
            ' Sizing call: with no buffer it fails by design and only writes the required byte
            ' count into needed.
            GetPrinter(hPrinter, 2, IntPtr.Zero, 0, needed)
            If 0 >= needed Then
                Throw New Exception("失敗しました。")
            End If
            pPrinterBuf = Marshal.AllocHGlobal(needed)

            Dim read As Integer

            If Not GetPrinter(hPrinter, 2, pPrinterBuf, needed, read) Then
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If


            ' The copy must happen here, before Finally frees pPrinterBuf, because the String
            ' members are read from pointers into that same buffer.
            Return DirectCast(Marshal.PtrToStructure(pPrinterBuf, GetType(PRINTER_INFO_2)), PRINTER_INFO_2)
        Finally
            ClosePrinter(hPrinter)
            ' FreeHGlobal on IntPtr.Zero does nothing, so this line also holds when the sizing
            ' step threw before allocation.
            Marshal.FreeHGlobal(pPrinterBuf)
        End Try
    End Function
    ''' <summary>
    ''' すべてのドキュメントをキャンセルする
    ''' </summary>
    ''' <param name="pn">プリンタ名</param>
    Public Shared Function PrnCanSub(ByVal owner As Form, ByVal pn As String) As Integer
        ' A Nothing or empty name returns before any dialog is shown.
        If pn Is Nothing OrElse pn.Length <= 0 Then Exit Function
        ' Confirmation comes first; the overload that takes only the name does the spooler work.
        If 1 = MsgBoxForm.ShowBox(owner, pn, "プリンタのすべてのドキュメントを取り消しますか？", "はい", "いいえ", 0, 0) Then
            PrnCanSub(pn)
        End If
    End Function
    Public Shared Sub PrnCanSub(ByVal pn As String)
        Dim GetJobBuf() As Byte = Nothing, IDJub As Int32, rCode As Int32, Jcount As Int32
        Dim NumJub As Int32, nSize As Int32, NumJubbef As Int32
        Dim JobNo As Int32
        Dim pHandle As IntPtr
        Dim prn As String
        Dim JobInfo1() As JOB_INFO_1
        Dim JobInfo2() As JOB_INFO_2
        ' Every installed printer is opened and sized, but only the one whose name equals pn gets
        ' its jobs cancelled.
        For Each prn In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ' Repeats the open-enumerate-cancel pass until the sizing call reports no bytes, so
            ' jobs still queued after one pass are cancelled on the next; DoEvents keeps the UI
            ' responsive between passes.
            Do
                Application.DoEvents()
                rCode = OpenPrinter(prn, pHandle, IntPtr.Zero)
                Jcount = 0
                ' IDJub first serves as the NoJobs argument: -1 read as an unsigned count is the
                ' largest value, so all jobs from position Jcount = 0 are requested.
                IDJub = -1
                NumJub = 2
                ' With a zero-length buffer only nSize is filled in; it is 0 when the queue is
                ' empty, which ends the loop.
                rCode = EnumJobs(pHandle, Jcount, IDJub, NumJub, GetJobBuf, 0, nSize, NumJubbef)
                If 0 < nSize AndAlso prn = pn Then
                    ReDim GetJobBuf(nSize - 1)
                    ' nSize serves as both the buffer length and the needed-bytes output;
                    ' NumJubbef receives the number of records written.
                    rCode = EnumJobs(pHandle, Jcount, IDJub, NumJub, GetJobBuf, nSize, nSize, NumJubbef)
                    If NumJub = 1 Then
                        ReDim JobInfo1(NumJubbef - 1)
                        MoveMemory(JobInfo1(0), CType(GetJobBuf(0), IntPtr), Len(JobInfo1(0)) * NumJubbef)
                        IDJub = JobInfo1(JobNo).JobId
                        rCode = SetJob1(pHandle, IDJub, NumJub, JobInfo1(JobNo), JOB_CONTROL_CANCEL)
                    ElseIf NumJub = 2 Then
                        Try
                            ReDim JobInfo2(NumJubbef - 1)
                            For nx As Integer = 0 To NumJubbef - 1
                                JobNo = nx
                                ' Records sit back to back at the start of the buffer, so index nx
                                ' + 1 picks the record at offset nx * SizeOf(JOB_INFO_2); the
                                ' third job (nx = 2) starts at twice that size.
                                JobInfo2(nx) = Data_to_Deserial(GetJobBuf, GetType(JOB_INFO_2), nx + 1)
                                IDJub = JobInfo2(JobNo).PrinterJobId
                                ' Level 0 sends only the command, so the record's pointers are not read.
                                If Not SetJob2(pHandle, IDJub, 0, JobInfo2(JobNo), JOB_CONTROL_CANCEL) Then Throw New Win32Exception(Marshal.GetLastWin32Error())
                            Next
                        Catch ex As Exception
                            Debug.Print(ex.ToString)
                            ' The handle is closed before rethrowing, because Throw skips the
                            ' close at the end of the loop body and leaves the whole method.
                            ClosePrinter(pHandle)
                            Throw
                        End Try
                    End If
                Else
                    rCode = ClosePrinter(pHandle)
                    Exit Do
                End If
                ' After a completed pass the handle is closed, and the loop reopens the printer to
                ' check whether jobs remain.
                rCode = ClosePrinter(pHandle)
            Loop
        Next
    End Sub
    ''' <summary>
    ''' Reads an ANSI string at a native address and copies it with lstrcpy into a null-filled
    ''' buffer; the result is the buffer's text up to its first null, or an empty string when it
    ''' holds none.
    ''' </summary>
    Public Shared Function Pointer_to_String(ByVal Add As Long) As String
        Dim X As Long
        Dim Source As String = Marshal.PtrToStringAnsi(New IntPtr(Add))
        ' Math.Max keeps the buffer at 512 characters for short sources and Len(Source) + 1 for
        ' longer ones, leaving room for the terminator; a 600-character source gives 601.
        Dim DummyChar As String = New String(vbNullChar, Math.Max(512, Len(Source) + 1))
        X = lstrcpy(DummyChar, Source)
        If InStr(1, DummyChar, vbNullChar) = 0 Then
            Pointer_to_String = ""
        Else
            Pointer_to_String = Left(DummyChar, InStr(1, DummyChar, vbNullChar) - 1)
        End If
    End Function
    ''' <summary>
    ''' Returns the NumJub-th record, counting from 1, by copying that slice of the array to
    ''' unmanaged memory and marshalling it as type_to_change.
    ''' </summary>
    Public Shared Function Data_to_Deserial(ByVal datas As Byte(), ByVal type_to_change As Type, ByVal NumJub As Int32) As Object
        Dim blockSize As Integer = Marshal.SizeOf(type_to_change)
        Dim offset As Integer
        Dim i As Integer
        ' An array too short to hold even one record yields Nothing.
        If blockSize > datas.Length Then Return Nothing
        Dim bufPtr As IntPtr = Marshal.AllocHGlobal(blockSize)
        ' The loop leaves offset at (NumJub - 1) * blockSize; with NumJub = 3 and a 100-byte block
        ' it ends at 200, and a NumJub of 0 or less leaves it at 0.
        For i = 0 To NumJub - 1
            If i = 0 Then
                offset = 0
            Else
                offset += blockSize
            End If
        Next
        ' Marshal.Copy throws if offset + blockSize runs past the end of datas, so NumJub must not
        ' exceed the number of records present.
        Marshal.Copy(datas, offset, bufPtr, blockSize)
        Data_to_Deserial = Marshal.PtrToStructure(bufPtr, type_to_change)
        Marshal.FreeHGlobal(bufPtr)
    End Function
    ''' <summary>
    ''' Instance method, unlike the Shared helpers: a zero address yields a single space rather than
    ''' an empty string, and any other address is read as a platform-default string and cut at its
    ''' first null.
    ''' </summary>
    Public Function GetString(ByVal PtrStr As Long) As String
        Dim MyString As String
        Dim AddString As IntPtr
        MyString = New String(vbNullChar, 256)

        If PtrStr = 0 Then
            GetString = " "
        Else
            AddString = New IntPtr(PtrStr)
            MyString = Marshal.PtrToStringAuto(AddString)
            GetString = StripNulls(MyString)
        End If
    End Function

    ' *********************************************************************
    ' *** If pass it a string containing nulls--it will strip them out. ***
    ' *** Or will simply return a string if it has no nulls.            ***
    ' *********************************************************************
    Public Function StripNulls(ByVal OriginalStr As String) As String
        ' This removes the extra Nulls so string comparisons will work
        If (InStr(OriginalStr, Chr(0)) > 0) Then
            ' Truncates rather than removes: everything after the first null is dropped, so "ab" &
            ' Chr(0) & "cd" becomes "ab".
            OriginalStr = Left(OriginalStr, InStr(OriginalStr, Chr(0)) - 1)
        End If
        StripNulls = OriginalStr
    End Function
End Class
