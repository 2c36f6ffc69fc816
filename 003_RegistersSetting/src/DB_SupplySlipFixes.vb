' Runs fixed data corrections on slip and customer price records held in shared DataSets, and
' writes each change back to the database through OleDbDataAdapter and OleDbCommandBuilder. A slip
' is a header row in a master table plus item lines in an item table, joined by store code and
' slip code. Each slip function selects headers, finds each header's item lines by the header's
' current store and code, changes both the same way, and calls Update so the changes reach the
' database. Every function takes syncObject for the whole run and does nothing if its DataSet was
' never loaded. Each returns an error code rather than throwing.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Ionic.Zip

Partial Public Class DB

    ''' <summary>
    ''' Cleans up store 1 supply slips in three passes. Slip 1, and slips between 510 and 539, keep
    ''' their header with SalesTotal set to 0 and lose all item lines. Slips above 10000 are
    ''' renumbered to follow 998. Returns 1 when _supplySlipDataSet is Nothing, 0 when all three
    ''' passes finish (including when none finds a row), and 12290 after logging any exception.
    ''' </summary>
    Public Shared Function ClearAndRenumberStore1SupplySlips() As Integer
        Dim errorcode As Integer = 1


        Dim foundrows() As DataRow '該当データ配列
        Dim SupplySlipCode As Integer
        Dim StoreCode As Integer
        Dim RegiCode As Integer
        Dim OriginSupplySlipCode As Integer
        Dim foundrows2() As DataRow '該当データ配列


        Try
            ' Selecting, editing and updating happen under one lock, so code that takes syncObject
            ' never sees a header and its item lines halfway through a change.
            SyncLock syncObject
                If _supplySlipDataSet Is Nothing = False Then



                    StoreCode = 1
                    ' The third pass subtracts 10000 - 998 = 9002 from each code, so 10001 becomes
                    ' 999 and renumbered slips continue right after 998.
                    OriginSupplySlipCode = 998
                    ' The filter values are quoted, but DataTable.Select converts a literal to the
                    ' column's type, so on a numeric column this compares as a number.
                    foundrows = _supplySlipDataSet.Tables("SupplySlipMaster").Select("StoreCode='" & _
                                        StoreCode & "' AND SupplySlipCode='1'")
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            SupplySlipCode = 0
                            RegiCode = 0
                            foundrows2 = Nothing

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            Dim RecordCount As Integer = 0

                            For RecordCount = 0 To foundrows.Length - 1

                                ' Each read converts the column value to Integer. A null value
                                ' throws, which ends the whole run with 12290, and rows already
                                ' sent by earlier Update calls stay written.
                                SupplySlipCode = foundrows(RecordCount).Item("SupplySlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                ' Item lines match on both store and slip code, so a slip with the
                                ' same code in another store keeps its lines.
                                foundrows2 = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND SupplySlipCode='" & _
                                                    SupplySlipCode & "'")

                                ' The header row itself is kept, with only its total reset.
                                foundrows(RecordCount).Item("SalesTotal") = 0

                                myCommandBuilder.DataAdapter = _supplySlipDataAdapter
                                ' Update sends every pending change in the table, not only this
                                ' row. It runs once per header, so each slip reaches the database
                                ' before the next one is touched.
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipMaster")

                                Dim RecordCount2 As Integer = 0

                                For RecordCount2 = 0 To foundrows2.Length - 1
                                    ' Delete only marks the row. The row leaves the table when the
                                    ' item adapter's Update below succeeds.
                                    foundrows2(RecordCount2).Delete()

                                Next

                                ' The builder is pointed at the item adapter, so the commands it
                                ' generates are for the item table.
                                myCommandBuilder.DataAdapter = _supplySlipItemDataAdapter
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")


                            Next
                        End If
                    End If

                    ' StoreCode here is whatever the first loop read last. That loop only saw
                    ' store 1 rows, so the value is still 1. The bounds are exclusive: 510 and 539
                    ' themselves are not cleared.
                    foundrows = _supplySlipDataSet.Tables("SupplySlipMaster").Select("StoreCode='" & _
                                      StoreCode & "' AND SupplySlipCode>'510' AND SupplySlipCode<'539'")
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            SupplySlipCode = 0
                            RegiCode = 0
                            foundrows2 = Nothing

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            Dim RecordCount As Integer = 0

                            For RecordCount = 0 To foundrows.Length - 1

                                SupplySlipCode = foundrows(RecordCount).Item("SupplySlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                foundrows2 = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND SupplySlipCode='" & _
                                                    SupplySlipCode & "'")

                                foundrows(RecordCount).Item("SalesTotal") = 0

                                myCommandBuilder.DataAdapter = _supplySlipDataAdapter
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipMaster")

                                Dim RecordCount2 As Integer = 0

                                For RecordCount2 = 0 To foundrows2.Length - 1
                                    foundrows2(RecordCount2).Delete()

                                Next

                                myCommandBuilder.DataAdapter = _supplySlipItemDataAdapter
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")


                            Next
                        End If
                    End If

                    ' Codes of exactly 10000 are not matched. Only codes from 10001 up are
                    ' renumbered.
                    foundrows = _supplySlipDataSet.Tables("SupplySlipMaster").Select("StoreCode='" & _
                                                                     StoreCode & "' AND SupplySlipCode>'10000'")
                    Dim NewSupplySlipCode As Integer = 0
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            NewSupplySlipCode = 0
                            RegiCode = 0
                            foundrows2 = Nothing

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            Dim RecordCount As Integer = 0

                            For RecordCount = 0 To foundrows.Length - 1

                                ' Despite its name, this variable holds the slip's current code.
                                ' The new code is computed from it below.
                                NewSupplySlipCode = foundrows(RecordCount).Item("SupplySlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                ' Item lines are looked up by the old code before the header is
                                ' renumbered, because afterwards the two would no longer share a
                                ' code.
                                foundrows2 = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND SupplySlipCode='" & _
                                                   NewSupplySlipCode & "'")

                                ' Example: 10025 - 9002 = 1023. Renumbered slips keep their order
                                ' and the gaps between their codes.
                                foundrows(RecordCount).Item("SupplySlipCode") = NewSupplySlipCode - (10000 - OriginSupplySlipCode)

                                myCommandBuilder.DataAdapter = _supplySlipDataAdapter
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipMaster")
                                Dim RecordCount2 As Integer = 0

                                For RecordCount2 = 0 To foundrows2.Length - 1
                                    ' Each item line gets exactly the header's new code, so the
                                    ' join by store and code still holds after the update.
                                    foundrows2(RecordCount2).Item("SupplySlipCode") = NewSupplySlipCode - (10000 - OriginSupplySlipCode)

                                Next

                                myCommandBuilder.DataAdapter = _supplySlipItemDataAdapter
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")


                            Next
                        End If
                    End If

                    errorcode = 0
                End If
            End SyncLock

        Catch ex As Exception

            ' Only the message is logged. Changes sent by earlier Update calls are not undone, so
            ' a failure can leave some slips fixed and others not.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            errorcode = 12290

        End Try

        Return errorcode

    End Function

    ''' <summary>
    ''' Moves store 1 supply slips from 2718 up, with their item lines, to store 2 and adds 18 to
    ''' each code. The return codes are as in ClearAndRenumberStore1SupplySlips.
    ''' </summary>
    Public Shared Function MoveStore1SupplySlipsToStore2() As Integer
        Dim errorcode As Integer = 1

        Dim foundrows() As DataRow '該当データ配列
        Dim RecordCount As Integer = 0


        Dim foundrows2() As DataRow '該当データ配列

        Dim SupplySlipCode As Integer
        Dim StoreCode As Integer
        Dim RegiCode As Integer
        Dim StartSlipCode As Integer
        Dim SlipCodeOffset As Integer
        Dim NewStoreCode As Integer

        Try
            SyncLock syncObject
                If _supplySlipDataSet Is Nothing = False Then



                    StoreCode = 1
                    ' With these values, store 1 slip 2718 becomes store 2 slip 2736, and slip
                    ' 3000 becomes store 2 slip 3018.
                    StartSlipCode = 2718
                    NewStoreCode = 2
                    SlipCodeOffset = 18
                    foundrows = _supplySlipDataSet.Tables("SupplySlipMaster").Select("StoreCode='" & _
                                                StoreCode & "' AND SupplySlipCode>='" & _
                                                 StartSlipCode & "'", "SupplySlipCode DESC")
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            SupplySlipCode = 0
                            RegiCode = 0
                            ' StoreCode is read again from each row, so each item lookup uses that
                            ' row's own store code before it changes.
                            StoreCode = 0
                            foundrows2 = Nothing

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            For RecordCount = 0 To foundrows.Length - 1

                                SupplySlipCode = foundrows(RecordCount).Item("SupplySlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                foundrows2 = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND SupplySlipCode='" & _
                                                    SupplySlipCode & "'")

                                ' Both key fields change at once. The item lines below get the
                                ' same pair, so they stay attached to their header.
                                foundrows(RecordCount).Item("StoreCode") = NewStoreCode
                                foundrows(RecordCount).Item("SupplySlipCode") = SupplySlipCode + SlipCodeOffset

                                myCommandBuilder.DataAdapter = _supplySlipDataAdapter
                                ' This runs per header, so each moved slip is written to the
                                ' database before the next one is selected.
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipMaster")

                                Dim RecordCount2 As Integer = 0

                                For RecordCount2 = 0 To foundrows2.Length - 1
                                    foundrows2(RecordCount2).Item("StoreCode") = NewStoreCode
                                    foundrows2(RecordCount2).Item("SupplySlipCode") = SupplySlipCode + SlipCodeOffset

                                Next

                                myCommandBuilder.DataAdapter = _supplySlipItemDataAdapter
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")


                            Next
                        End If
                    End If


                    ' 0 is returned even when no slip reached 2718.
                    errorcode = 0
                End If
            End SyncLock

        Catch ex As Exception

            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            errorcode = 12290

        End Try

        Return errorcode

    End Function

    ''' <summary>
    ''' Works on store 1 outgoing slips in two passes. Slips below 50 keep their header with a zero
    ''' total and lose all item lines. Slips above 10000 are renumbered to follow 2435. The return
    ''' codes are as in ClearAndRenumberStore1SupplySlips.
    ''' </summary>
    Public Shared Function ClearAndRenumberStore1OutStoreSlips() As Integer
        Dim errorcode As Integer = 1


        Dim foundrows() As DataRow '該当データ配列
        Dim OutStoreSlipCode As Integer
        Dim StoreCode As Integer
        Dim RegiCode As Integer
        Dim OriginOutStoreSlipCode As Integer
        Dim foundrows2() As DataRow '該当データ配列


        Try
            SyncLock syncObject
                ' This function uses the out-store DataSet and its two adapters, not the supply
                ' slip ones.
                If _outstoreSlipDataSet Is Nothing = False Then



                    StoreCode = 1
                    OriginOutStoreSlipCode = 2435
                    ' Codes below 50 qualify. 50 itself is excluded.
                    foundrows = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & _
                                        StoreCode & "' AND OutStoreSlipCode<'50'")
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            OutStoreSlipCode = 0
                            RegiCode = 0
                            foundrows2 = Nothing

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            Dim RecordCount As Integer = 0

                            For RecordCount = 0 To foundrows.Length - 1

                                OutStoreSlipCode = foundrows(RecordCount).Item("OutStoreSlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                foundrows2 = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND OutStoreSlipCode='" & _
                                                    OutStoreSlipCode & "'")

                                ' As in the supply slip version, the header is kept with a zero
                                ' total while all of its item lines go.
                                foundrows(RecordCount).Item("SalesTotal") = 0

                                myCommandBuilder.DataAdapter = _outstoreSlipDataAdapter
                                myCommandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipMaster")

                                Dim RecordCount2 As Integer = 0

                                For RecordCount2 = 0 To foundrows2.Length - 1
                                    foundrows2(RecordCount2).Delete()

                                Next

                                ' The item adapter's Update removes the rows that were marked
                                ' deleted above.
                                myCommandBuilder.DataAdapter = _outstoreSlipItemDataAdapter
                                myCommandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipItemMaster")


                            Next
                        End If
                    End If

                    foundrows = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & _
                                                                     StoreCode & "' AND OutStoreSlipCode>'10000'")
                    Dim NewOutStoreSlipCode As Integer = 0
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            NewOutStoreSlipCode = 0
                            RegiCode = 0
                            foundrows2 = Nothing

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            Dim RecordCount As Integer = 0

                            For RecordCount = 0 To foundrows.Length - 1

                                NewOutStoreSlipCode = foundrows(RecordCount).Item("OutStoreSlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                ' Item lines are fetched by the old code before the header
                                ' changes, so they can still be found.
                                foundrows2 = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND OutStoreSlipCode='" & _
                                                   NewOutStoreSlipCode & "'")

                                ' This is the same shift as in ClearAndRenumberStore1SupplySlips but after
                                ' 2435. The offset is 10000 - 2435 = 7565, so 10001 becomes 2436.
                                foundrows(RecordCount).Item("OutStoreSlipCode") = NewOutStoreSlipCode - (10000 - OriginOutStoreSlipCode)

                                myCommandBuilder.DataAdapter = _outstoreSlipDataAdapter
                                myCommandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipMaster")
                                Dim RecordCount2 As Integer = 0

                                For RecordCount2 = 0 To foundrows2.Length - 1
                                    ' Item lines take the header's new code, so they stay linked
                                    ' to their header.
                                    foundrows2(RecordCount2).Item("OutStoreSlipCode") = NewOutStoreSlipCode - (10000 - OriginOutStoreSlipCode)

                                Next

                                myCommandBuilder.DataAdapter = _outstoreSlipItemDataAdapter
                                myCommandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipItemMaster")


                            Next
                        End If
                    End If

                    ' As in the other functions, 0 means the run completed, whether or not any row
                    ' matched.
                    errorcode = 0
                End If
            End SyncLock

        Catch ex As Exception

            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            errorcode = 12290

        End Try

        Return errorcode

    End Function
    ''' <summary>
    ''' Moves every supply slip with a store code of 1 or above, with its item lines, to store 2.
    ''' The return codes are as in ClearAndRenumberStore1SupplySlips.
    ''' </summary>
    Public Shared Function MoveSupplySlipsToStore2() As Integer

        Dim errorcode As Integer = 1


        Dim foundrows() As DataRow '該当データ配列
        Dim SupplySlipCode As Integer
        Dim StoreCode As Integer
        Dim RegiCode As Integer
        Dim foundrows2() As DataRow '該当データ配列


        Try
            SyncLock syncObject
                If _supplySlipDataSet Is Nothing = False Then

                    ' Store 2 rows also match this filter. They are rewritten to 2, which leaves
                    ' them as they were.
                    foundrows = _supplySlipDataSet.Tables("SupplySlipMaster").Select("StoreCode>='" & _
                                                         1 & "'")
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            SupplySlipCode = 0
                            RegiCode = 0
                            StoreCode = 0
                            foundrows2 = Nothing

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            Dim RecordCount As Integer = 0

                            For RecordCount = 0 To foundrows.Length - 1

                                SupplySlipCode = foundrows(RecordCount).Item("SupplySlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                foundrows2 = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND SupplySlipCode='" & _
                                                    SupplySlipCode & "'")


                                ' Slip codes are kept as they are. Slips with the same code in
                                ' different stores therefore all end up in store 2 under that
                                ' code.
                                foundrows(RecordCount).Item("StoreCode") = 2
                                myCommandBuilder.DataAdapter = _supplySlipDataAdapter
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipMaster")

                                Dim RecordCount2 As Integer = 0

                                For RecordCount2 = 0 To foundrows2.Length - 1
                                    ' Each item line is moved with its header, so the store and
                                    ' code join still holds.
                                    foundrows2(RecordCount2).Item("StoreCode") = 2

                                Next

                                myCommandBuilder.DataAdapter = _supplySlipItemDataAdapter
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")


                            Next
                        End If
                    End If

                    errorcode = 0
                End If
            End SyncLock

        Catch ex As Exception

            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            errorcode = 12290

        End Try

        Return errorcode

    End Function
    ''' <summary>
    ''' Shifts supply slip codes from 10802 up, across all stores, so they follow 13927. The return
    ''' codes are as in ClearAndRenumberStore1SupplySlips.
    ''' </summary>
    Public Shared Function ShiftSupplySlipCodesFrom10802() As Integer

        Dim errorcode As Integer = 1


        Dim foundrows() As DataRow '該当データ配列
        Dim SupplySlipCode As Integer
        Dim StoreCode As Integer
        Dim RegiCode As Integer
        Dim foundrows2() As DataRow '該当データ配列


        Try
            SyncLock syncObject
                If _supplySlipDataSet Is Nothing = False Then

                    ' Taking the highest code first means a renumbered item line, which is now at
                    ' its old code plus 3126, can never match a lower code that is still to be
                    ' looked up.
                    foundrows = _supplySlipDataSet.Tables("SupplySlipMaster").Select("" & _
                                                         "SupplySlipCode>='10802'", "SupplySlipCode DESC")
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            SupplySlipCode = 0
                            RegiCode = 0
                            StoreCode = 0
                            foundrows2 = Nothing

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            Dim RecordCount As Integer = 0

                            For RecordCount = 0 To foundrows.Length - 1

                                ' As elsewhere, a null code or store value throws here. The run
                                ' then ends with 12290.
                                SupplySlipCode = foundrows(RecordCount).Item("SupplySlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                foundrows2 = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND SupplySlipCode='" & _
                                                    SupplySlipCode & "'")

                                ' 13927 - 10802 + 1 = 3126 is added to each code, so 10802 becomes
                                ' 13928, the first code after 13927.
                                foundrows(RecordCount).Item("SupplySlipCode") = SupplySlipCode + 13927 - 10802 + 1

                                Dim RecordCount2 As Integer = 0

                                For RecordCount2 = 0 To foundrows2.Length - 1
                                    ' Item lines take the same new code as their header.
                                    foundrows2(RecordCount2).Item("SupplySlipCode") = SupplySlipCode + 13927 - 10802 + 1

                                Next

                            Next
                            ' Unlike the other functions, Update runs once per table after the
                            ' loop. An exception inside the loop therefore reaches the catch
                            ' before anything is sent.
                            myCommandBuilder.DataAdapter = _supplySlipDataAdapter
                            myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipMaster")

                            ' Headers are sent before item lines, matching the order used by every
                            ' other function here.
                            myCommandBuilder.DataAdapter = _supplySlipItemDataAdapter
                            myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")


                        End If
                    End If

                    errorcode = 0
                End If
            End SyncLock

        Catch ex As Exception

            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            errorcode = 12290

        End Try

        Return errorcode

    End Function
    ''' <summary>
    ''' Subtracts codeShift from the code of every supply slip whose code is at least minSlipCode,
    ''' in all stores, along with its item lines. With minSlipCode 500 and codeShift 100, slip 520
    ''' becomes 420. Rows are taken in code order, lowest first when codeShift is positive and
    ''' highest first otherwise.
    ''' </summary>
    Public Shared Function ShiftSupplySlipCodes(ByVal minSlipCode As Double, ByVal codeShift As Double) As Integer

        Dim errorcode As Integer = 1


        Dim foundrows() As DataRow '該当データ配列
        Dim SupplySlipCode As Integer
        Dim StoreCode As Integer
        Dim RegiCode As Integer
        Dim foundrows2() As DataRow '該当データ配列


        Try
            SyncLock syncObject
                If _supplySlipDataSet Is Nothing = False Then

                    ' minSlipCode is written into the filter as text, so it has to format as a plain number.
                    foundrows = _supplySlipDataSet.Tables("SupplySlipMaster").Select("SupplySlipCode>='" & _
                                                         minSlipCode & "'", If(codeShift > 0, "SupplySlipCode ASC", "SupplySlipCode DESC"))
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            SupplySlipCode = 0
                            RegiCode = 0
                            StoreCode = 0
                            foundrows2 = Nothing

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            Dim RecordCount As Integer = 0

                            For RecordCount = 0 To foundrows.Length - 1

                                ' A null code or store value throws here and ends the run with
                                ' 12290.
                                SupplySlipCode = foundrows(RecordCount).Item("SupplySlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                ' Item lines are matched by store and old code before the header
                                ' is renumbered.
                                foundrows2 = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND SupplySlipCode='" & _
                                                    SupplySlipCode & "'")

                                ' Example: minSlipCode 500 and codeShift 100 turn 500 into 400.
                                ' The chosen order means a renumbered row's new code is always
                                ' below the remaining old codes when codes go down, and above them
                                ' when codes go up, so a later lookup never matches an item line
                                ' that has already moved.
                                foundrows(RecordCount).Item("SupplySlipCode") = SupplySlipCode - codeShift


                                myCommandBuilder.DataAdapter = _supplySlipDataAdapter
                                ' Because Update runs per header, the processing order is also the
                                ' order in which new codes reach the database.
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipMaster")

                                Dim RecordCount2 As Integer = 0

                                For RecordCount2 = 0 To foundrows2.Length - 1
                                    foundrows2(RecordCount2).Item("SupplySlipCode") = SupplySlipCode - codeShift

                                Next

                                myCommandBuilder.DataAdapter = _supplySlipItemDataAdapter
                                myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")


                            Next
                        End If
                    End If

                    ' 0 is returned even when no slip reached minSlipCode.
                    errorcode = 0
                End If
            End SyncLock

        Catch ex As Exception

            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            errorcode = 12290

        End Try

        Return errorcode

    End Function
    ''' <summary>
    ''' Fills GoodsQuantity on supply slip item lines with GoodsAmount / GoodsPrice wherever both
    ''' quantities are zero. The return codes are as in ClearAndRenumberStore1SupplySlips.
    ''' </summary>
    Public Shared Function EditSupplySlipQuantity1() As Integer

        Dim errorcode As Integer = 1


        Dim foundrows() As DataRow '該当データ配列
        Dim foundrows2() As DataRow '該当データ配列

        Dim SupplySlipCode As Integer
        Dim StoreCode As Integer
        Dim RegiCode As Integer

        Dim GoodsAmount As Double
        Dim GoodsPrice As Double
        Dim GoodsQuantity As Double
        Dim GoodsCaseQuantity As Double
        Dim GoodsQuantity1 As Double

        Try
            SyncLock syncObject
                If _supplySlipDataSet Is Nothing = False Then

                    ' Every header of every store is visited. The item lines are then checked slip
                    ' by slip.
                    foundrows = _supplySlipDataSet.Tables("SupplySlipMaster").Select()
                    foundrows2 = _supplySlipDataSet.Tables("SupplySlipMaster").Select()
                    If foundrows Is Nothing = False Then

                        If foundrows.Length > 0 Then

                            SupplySlipCode = 0
                            RegiCode = 0
                            StoreCode = 0
                            GoodsAmount = 0
                            GoodsPrice = 0
                            GoodsQuantity = 0
                            GoodsCaseQuantity = 0
                            GoodsQuantity1 = 0

                            Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                            For RecordCount = 0 To foundrows.Length - 1


                                SupplySlipCode = foundrows(RecordCount).Item("SupplySlipCode")
                                StoreCode = foundrows(RecordCount).Item("StoreCode")
                                RegiCode = foundrows(RecordCount).Item("RegiCode")

                                ' Only item lines that share the header's store and code are
                                ' examined.
                                foundrows2 = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select("StoreCode='" & _
                                                    StoreCode & "' AND SupplySlipCode='" & _
                                                    SupplySlipCode & "'")


                                For RecordCount2 = 0 To foundrows2.Length - 1

                                    GoodsAmount = foundrows2(RecordCount2).Item("GoodsAmount")
                                    GoodsPrice = foundrows2(RecordCount2).Item("GoodsPrice")
                                    GoodsQuantity = foundrows2(RecordCount2).Item("GoodsQuantity")
                                    GoodsCaseQuantity = foundrows2(RecordCount2).Item("GoodsCaseQuantity")

                                    ' Lines that already have a quantity or a case quantity are
                                    ' left alone, as are lines with no amount.
                                    If GoodsAmount <> 0 AndAlso GoodsQuantity = 0 AndAlso _
                                        GoodsCaseQuantity = 0 Then

                                        ' Example: amount 1200 and price 300 give quantity 4. A
                                        ' zero price gives an infinite result, because the amount
                                        ' is known to be nonzero.
                                        GoodsQuantity1 = GoodsAmount / GoodsPrice

                                        ' A zero or infinite quotient is not written back.
                                        If GoodsQuantity1 <> 0 AndAlso Not Double.IsInfinity(GoodsQuantity1) Then

                                            ' The value goes into the row as a Double. How it is
                                            ' stored depends on the GoodsQuantity column type.
                                            foundrows2(RecordCount2).Item("GoodsQuantity") = GoodsQuantity1

                                            myCommandBuilder.DataAdapter = _supplySlipItemDataAdapter
                                            ' Update runs after each changed line, so every fix
                                            ' reaches the database on its own.
                                            myCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")

                                        End If


                                    End If

                                Next

                            Next
                        End If
                    End If

                    ' 0 is returned whether or not any line was changed.
                    errorcode = 0
                End If
            End SyncLock

        Catch ex As Exception

            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            errorcode = 12290

        End Try

        Return errorcode

    End Function
    ''' <summary>
    ''' Collapses all customer price rows for one store, customer and goods code into the most
    ''' recently modified row. The kept row's Price and CasePrice come from the newest row, and each
    ''' falls back to the first older row where that value is nonzero. All older rows are deleted.
    ''' Returns 0 only when at least one row matched, 1 when none matched or the DataSet is not
    ''' loaded, and 12290 after logging an exception.
    ''' </summary>
    Public Shared Function MergeDuplicateCustomerPrice(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal goodsCode As Double) As Integer
        Dim errorcode As Integer = 1

        Dim foundrows() As DataRow '該当データ配列
        Dim i As Integer
        Dim Price As Double
        Dim CasePrice As Double

        Try

            SyncLock syncObject
                If _customerPriceDataSet Is Nothing = False Then

                    Price = 0
                    CasePrice = 0

                    ' Sorting by ModifyDateTime descending puts the newest row at index 0, and
                    ' that row is the one kept.
                    foundrows = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & _
                                                 storeCode & "' AND CustomerCode='" & _
                                                 customerCode & "' AND GoodsCode='" & _
                                                 goodsCode & "'", "ModifyDateTime DESC")

                    If foundrows Is Nothing = False AndAlso foundrows.Length > 0 Then
                        ' TryParse sets its result to 0 when parsing fails, so a value that
                        ' doesn't parse counts the same as a zero price.
                        Double.TryParse(foundrows(0).Item("Price").ToString(), Price)
                        Double.TryParse(foundrows(0).Item("CasePrice").ToString(), CasePrice)

                        If foundrows.Length > 1 Then
                            For i = 1 To foundrows.Length - 1
                                ' Once a value is nonzero it is never replaced. Example: newest
                                ' row 0/5000, next row 120/4800, oldest row 130/0 gives 120/5000.
                                If Price = 0 Then Double.TryParse(foundrows(i).Item("Price").ToString(), Price)
                                If CasePrice = 0 Then Double.TryParse(foundrows(i).Item("CasePrice").ToString(), CasePrice)

                                ' Every older row is deleted, whether or not any of its values
                                ' were used.
                                foundrows(i).Delete()
                            Next
                        End If

                        ' These values are written even when only one row matched. Update then
                        ' sends that row only if a value actually changed.
                        foundrows(0).Item("Price") = Price
                        foundrows(0).Item("CasePrice") = CasePrice

                        Dim myCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                        myCommandBuilder.DataAdapter = _customerPriceDataAdapter
                        ' One Update sends both the deletions and the merged values for
                        ' CustomerPriceMaster.
                        myCommandBuilder.DataAdapter.Update(_customerPriceDataSet, "CustomerPriceMaster")

                        ' Unlike the slip functions, success is set only here, so a call that
                        ' matches no rows returns 1.
                        errorcode = 0
                    End If

                End If
            End SyncLock

        Catch ex As Exception

            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            errorcode = 12290

        End Try

        Return errorcode
    End Function
End Class
