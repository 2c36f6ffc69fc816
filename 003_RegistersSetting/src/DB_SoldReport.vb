' Saves and reads one sold/stock summary row per store, section and date range in the shared
' SoldReportMaster table. PutReport finds or creates the row matching those four keys, stamps its
' times, writes both totals and pushes the table through the shared adapter; GetReport reads the
' same row back. Both hold the syncObject lock, do nothing unless objFlg is 0, and return -1 when
' skipped, 0 on success, or a method-specific code after logging an exception.
Imports System.Data.OleDb

Partial Public Class DB

#Region "统计商品信息-PutReport"

    ''' <summary>
    ''' 统计商品信息
    ''' </summary>
    ''' <returns>防错代码</returns>
    Public Shared Function PutReport(ByVal storeCode As Integer, ByVal sectionCode As Integer, ByVal startDay As DateTime, ByVal endDay As DateTime, ByRef sold As Double, ByRef stock As Double) As Integer
        SyncLock syncObject
            Dim functionReturnValue As Integer = -1
            If objFlg = 0 Then
                Try
                    If _soldReportDataSet IsNot Nothing Then
                        ' The row is written when either date is set; if both equal the DateTime
                        ' default, nothing is saved yet the function still returns 0.
                        If startDay <> Nothing OrElse endDay <> Nothing Then
                            Dim masterRow As DataRow = Nothing
                            ' The filter is built by concatenating values, with dates in their
                            ' default string form, so a stored row matches only if its dates
                            ' format to the same text; only the first match is used.
                            Dim rows As DataRow() = _soldReportDataSet.Tables("SoldReportMaster").Select("StoreCode='" & storeCode & "' AND SectionCode='" & sectionCode & "' AND StartDay='" & startDay & "' AND EndDay='" & endDay & "'")
                            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                                masterRow = rows(0)
                                ' CalcDay keeps the time of the first calculation and is filled
                                ' only when empty, while ModifyDay is refreshed on every call.
                                If masterRow.Item("CalcDay") Is DBNull.Value Then
                                    masterRow.Item("CalcDay") = Now()
                                End If
                                masterRow.Item("ModifyDay") = Now()
                            Else
                                masterRow = _soldReportDataSet.Tables("SoldReportMaster").NewRow()
                                ' The new row joins the table before its keys are set, so the
                                ' later Update sees it as an insert.
                                _soldReportDataSet.Tables("SoldReportMaster").Rows.Add(masterRow)
                                masterRow.Item("StoreCode") = storeCode
                                masterRow.Item("SectionCode") = sectionCode
                                masterRow.Item("StartDay") = startDay
                                masterRow.Item("EndDay") = endDay
                                masterRow.Item("CalcDay") = Now()
                            End If
                            masterRow.Item("Sold") = sold
                            masterRow.Item("Stock") = stock
                            ' The command builder derives insert and update commands from the
                            ' adapter's select command; Update then sends every pending change in
                            ' the table, not just this row.
                            Dim soldOrderDetailCmdBld As New OleDbCommandBuilder()
                            soldOrderDetailCmdBld.DataAdapter = _soldReportDataAdapter
                            soldOrderDetailCmdBld.DataAdapter.Update(_soldReportDataSet, "SoldReportMaster")
                        End If
                    End If
                    functionReturnValue = 0
                Catch ex As Exception
                    functionReturnValue = &H3314
                    Call MyLog.WriteLog(functionReturnValue & ":" & ex.Message, MyLog.LogType.ERR)
                End Try
            End If
            Return functionReturnValue
        End SyncLock
    End Function

#End Region

#Region "获取统计商品-GetReport"

    ''' <summary>
    ''' 获取统计商品
    ''' </summary>
    ''' <returns>防错代码</returns>
    Public Shared Function GetReport(ByVal storeCode As Integer, ByVal sectionCode As Integer, ByVal startDay As DateTime, ByVal endDay As DateTime, ByRef sold As Double, ByRef stock As Double) As Integer
        SyncLock syncObject
            Dim functionReturnValue As Integer = -1
            ' Outputs are reset first, so a caller sees 0 for both totals after a skip, a miss or
            ' an error.
            sold = 0
            stock = 0
            If objFlg = 0 Then
                Try
                    If _soldReportDataSet IsNot Nothing Then
                        If startDay <> Nothing OrElse endDay <> Nothing Then
                            Dim rows As DataRow() = _soldReportDataSet.Tables("SoldReportMaster").Select("StoreCode='" & storeCode & "' AND SectionCode='" & sectionCode & "' AND StartDay='" & startDay & "' AND EndDay='" & endDay & "'")
                            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                                If rows(0).Item("Sold") IsNot DBNull.Value Then
                                    ' If the stored value does not parse, TryParse leaves sold at
                                    ' 0.
                                    Double.TryParse(rows(0).Item("Sold").ToString, sold)
                                End If
                                If rows(0).Item("Stock") IsNot DBNull.Value Then
                                    Double.TryParse(rows(0).Item("Stock").ToString, stock)
                                End If
                                ' Success is reported only when a row matched; a missing row
                                ' returns -1, the same as a skipped call.
                                functionReturnValue = 0
                            End If
                        End If
                    End If
                Catch ex As Exception
                    functionReturnValue = &H3315
                    Call MyLog.WriteLog(functionReturnValue & ":" & ex.Message, MyLog.LogType.ERR)
                End Try
            End If
            Return functionReturnValue
        End SyncLock
    End Function

#End Region

End Class
