''' <summary>
''' Holds one goods-log entry per GoodsLog1 object and provides IComparer classes that sort such
''' entries, for example with Array.Sort or ArrayList.Sort. An entry carries a goods row, a price
''' row, two prices with their strings, logged quantities and prices, a sales day, five info
''' strings, and a slip code and index. Each comparer casts both arguments to GoodsLog1 and reads
''' either one column of goodsDR or the salesDay field. Its constructor turns the direction argument
''' into a flag of 0 or 1, and that flag flips the sign of the result. The sales-day comparer breaks
''' ties within a day by section code, slip code and slip index. GoodsLog2 only pairs a goods code
''' with a name.
''' </summary>
Public Class GoodsLog1
    ''' <summary>
    ''' The comparers read the GoodsCode, SectionCode, Capacity, CaseAmount and GoodsName columns
    ''' from this row, so a row used for sorting must carry the column that its comparer reads.
    ''' </summary>
    Public goodsDR As DataRow
    Public priceDR As DataRow

    Public price1 As Double
    Public sp1 As String
    Public price2 As Double
    Public sp2 As String

    Public quantityLog As Int32
    Public caseQuantityLog As Int32
    Public priceLog As Double
    Public casePriceLog As Double



    ''' <summary>
    ''' GoodsLogComparerSalesDay uses only the date part of this value. The default Date (Nothing)
    ''' makes it order by section code instead of by slip.
    ''' </summary>
    Public salesDay As Date

    Public preInfo As String
    Public preInfo1 As String
    Public preInfo2 As String
    Public preInfo3 As String
    Public preInfo4 As String


	Public slipCode As Double		'伝票番号に","が入ることはない
	''' <summary>
	''' Orders two entries from the same sales day when their slip codes differ by 1 or less.
	''' </summary>
	Public slipIndex As Integer

    ''' <summary>
    ''' Copies each argument into the field of the same name without checking it, so Nothing and
    ''' DBNull-derived values are stored as given.
    ''' </summary>
    Public Sub New(ByVal goodsDR As DataRow, ByVal priceDR As DataRow, _
                   ByVal price1 As Double, ByVal sp1 As String, ByVal price2 As Double, ByVal sp2 As String, _
                    ByVal quantityLog As Int32, ByVal caseQuantityLog As Int32, ByVal priceLog As Double, ByVal casePriceLog As Double, ByVal salesDay As Date, _
                    ByVal preInfo As String, ByVal preInfo1 As String, ByVal preInfo2 As String, ByVal preInfo3 As String, ByVal preInfo4 As String, ByVal slipcode As Double, ByVal slipIndex As Integer)
        Me.goodsDR = goodsDR
        Me.priceDR = priceDR

        Me.price1 = price1
        Me.sp1 = sp1
        Me.price2 = price2
        Me.sp2 = sp2

        Me.quantityLog = quantityLog
        Me.caseQuantityLog = caseQuantityLog
        Me.priceLog = priceLog
        Me.casePriceLog = casePriceLog
        Me.salesDay = salesDay


        Me.preInfo = preInfo
        Me.preInfo1 = preInfo1
        Me.preInfo2 = preInfo2
        Me.preInfo3 = preInfo3
        Me.preInfo4 = preInfo4
		Me.slipCode = slipcode
		Me.slipIndex = slipIndex
    End Sub
End Class

Public Class GoodsLog2
    Public goodsCode As String
	Public goodsName As String
    Public Sub New(ByVal goodsCode As String, ByVal goodsName As String)
        Me.goodsCode = goodsCode
		Me.goodsName = goodsName
    End Sub
End Class

Public Class GoodsLogComparerGoodsCode
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Replaced in the constructor by 0 for an argument of 0 and by 1 for any other value. Every
    ''' comparer in this file uses the same scheme.
    ''' </summary>
    Dim type As Integer = -1
    Public Sub New(ByVal type As Integer)
        Me.type = IIf(type = 0, 0, 1)
    End Sub


    ''' <summary>
    ''' GoodsCode is read as a Double. A DBNull value skips TryParse and keeps 0, and non-numeric
    ''' text also gives 0 because TryParse writes 0 on failure. Example: codes "4901" and "4900"
    ''' give 1 when type is non-zero and -1 when type is 0.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim gx As Double = 0
        Dim gy As Double = 0
        If CType(x, GoodsLog1).goodsDR("GoodsCode") IsNot DBNull.Value Then
            Double.TryParse(CType(x, GoodsLog1).goodsDR("GoodsCode").ToString, gx)
        End If
        If CType(y, GoodsLog1).goodsDR("GoodsCode") IsNot DBNull.Value Then
            Double.TryParse(CType(y, GoodsLog1).goodsDR("GoodsCode").ToString, gy)
        End If
        If Me.type <> 0 Then
            '降順
            If gx - gy > Int32.MaxValue Then
                Return Int32.MaxValue
            ElseIf gx - gy < Int32.MinValue Then
                Return Int32.MinValue
            End If
            ' The Double difference is converted to Integer with rounding, so codes that differ by
            ' 0.5 or less return 0 and compare as equal. The checks above keep larger differences
            ' within the Int32 range first.
            Return gx - gy
        Else
            '昇順
            If gy - gx > Int32.MaxValue Then
                Return Int32.MaxValue
            ElseIf gy - gx < Int32.MinValue Then
                Return Int32.MinValue
            End If
            Return gy - gx
        End If

    End Function
End Class

Public Class GoodsLogComparerSectionCode
    Implements System.Collections.IComparer

    Dim type As Integer = -1
    Public Sub New(ByVal type As Integer)
        Me.type = IIf(type = 0, 0, 1)
    End Sub


    ''' <summary>
    ''' SectionCode is parsed as Int32. A missing or non-numeric value gives 0, so such entries sort
    ''' together with section 0.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim gx As Int32 = 0
        Dim gy As Int32 = 0
        If CType(x, GoodsLog1).goodsDR("SectionCode") IsNot DBNull.Value Then
            Int32.TryParse(CType(x, GoodsLog1).goodsDR("SectionCode").ToString, gx)
        End If
        If CType(y, GoodsLog1).goodsDR("SectionCode") IsNot DBNull.Value Then
            Int32.TryParse(CType(y, GoodsLog1).goodsDR("SectionCode").ToString, gy)
        End If

        If Me.type <> 0 Then
            '降順
            If gx - gy > Int32.MaxValue Then
                Return Int32.MaxValue
            ElseIf gx - gy < Int32.MinValue Then
                Return Int32.MinValue
            End If
            Return gx - gy
        Else
            '昇順
            If gy - gx > Int32.MaxValue Then
                Return Int32.MaxValue
            ElseIf gy - gx < Int32.MinValue Then
                Return Int32.MinValue
            End If
            Return gy - gx
        End If

    End Function
End Class

Public Class GoodsLogComparerCapacity
    Implements System.Collections.IComparer

    Dim type As Integer = -1
    Public Sub New(ByVal type As Integer)
        Me.type = IIf(type = 0, 0, 1)
    End Sub


    ''' <summary>
    ''' A DBNull capacity is set to 0 explicitly, and unparseable text also ends as 0 through
    ''' TryParse. Both cases therefore tie with a real capacity of 0.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim gx As Double = -Int32.MaxValue
        Dim gy As Double = -Int32.MaxValue
        If CType(x, GoodsLog1).goodsDR("Capacity") IsNot DBNull.Value Then
            Double.TryParse(CType(x, GoodsLog1).goodsDR("Capacity").ToString, gx)
        Else
            gx = 0
        End If
        If CType(y, GoodsLog1).goodsDR("Capacity") IsNot DBNull.Value Then
            Double.TryParse(CType(y, GoodsLog1).goodsDR("Capacity").ToString, gy)
        Else
            gy = 0
        End If

        If Me.type <> 0 Then
            '降順
            If gx - gy > Int32.MaxValue Then
                Return Int32.MaxValue
            ElseIf gx - gy < Int32.MinValue Then
                Return Int32.MinValue
            End If
            Return gx - gy
        Else
            '昇順
            If gy - gx > Int32.MaxValue Then
                Return Int32.MaxValue
            ElseIf gy - gx < Int32.MinValue Then
                Return Int32.MinValue
            End If
            Return gy - gx
        End If

    End Function
End Class

Public Class GoodsLogComparerCaseAmount
    Implements System.Collections.IComparer

    Dim type As Integer = -1
    Public Sub New(ByVal type As Integer)
        Me.type = IIf(type = 0, 0, 1)
    End Sub


    ''' <summary>
    ''' A DBNull CaseAmount skips TryParse, so it keeps Int32.MaxValue and ranks above every parsed
    ''' amount. Non-numeric text becomes 0 instead.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim gx As Int32 = Int32.MaxValue
        Dim gy As Int32 = Int32.MaxValue
        If CType(x, GoodsLog1).goodsDR("CaseAmount") IsNot DBNull.Value Then
            Int32.TryParse(CType(x, GoodsLog1).goodsDR("CaseAmount").ToString, gx)
        End If
        If CType(y, GoodsLog1).goodsDR("CaseAmount") IsNot DBNull.Value Then
            Int32.TryParse(CType(y, GoodsLog1).goodsDR("CaseAmount").ToString, gy)
        End If

        If Me.type <> 0 Then
            '降順
            If gx - gy > Int32.MaxValue Then
                Return Int32.MaxValue
            ElseIf gx - gy < Int32.MinValue Then
                Return Int32.MinValue
            End If
            Return gx - gy
        Else
            '昇順
            If gy - gx > Int32.MaxValue Then
                Return Int32.MaxValue
            ElseIf gy - gx < Int32.MinValue Then
                Return Int32.MinValue
            End If
            Return gy - gx
        End If

    End Function
End Class

Public Class GoodsLogComparerGoodsName
    Implements System.Collections.IComparer

    Dim type As Integer = -1
    Public Sub New(ByVal type As Integer)
        Me.type = IIf(type = 0, 0, 1)
    End Sub


    ''' <summary>
    ''' Uses String.CompareTo, which compares according to the current culture. With a non-zero type
    ''' it returns gx.CompareTo(gy), and type 0 swaps the operands.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim gx As String = CType(x, GoodsLog1).goodsDR("GoodsName").ToString
        Dim gy As String = CType(y, GoodsLog1).goodsDR("GoodsName").ToString

        If Me.type <> 0 Then
            '降順
            Return gx.CompareTo(gy)
        Else
            '昇順
            Return gy.CompareTo(gx)
        End If

    End Function
End Class

Public Class GoodsLogComparerSalesDay
    Implements System.Collections.IComparer

    Dim type As Integer = -1
    Public Sub New(ByVal type As Integer)
        Me.type = IIf(type = 0, 0, 1)
    End Sub


    ''' <summary>
    ''' The time of day is dropped before comparing. When the dates differ, a non-zero type returns
    ''' gy.CompareTo(gx), which puts later days first, and type 0 puts earlier days first. Equal
    ''' dates fall through to the tie-breaks below.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim gx = CType(x, GoodsLog1).salesDay.Date
        Dim gy = CType(y, GoodsLog1).salesDay.Date
        If Me.type <> 0 Then
            '降順
            If gx = gy Then
				' Both entries have the default Date. With a non-zero type they are ordered by
				' section code as sx - sy, so the smaller section comes first.
				If gx = Nothing Then
                    Dim sx As Integer = 0
                    Dim sy As Integer = 0
					Integer.TryParse(CType(x, GoodsLog1).goodsDR("SectionCode").ToString, sx)
					Integer.TryParse(CType(y, GoodsLog1).goodsDR("SectionCode").ToString, sy)
					Return sx - sy
				Else
					' Example with a non-zero type: slips 10 and 13 give 13 - 10 = 3, a positive
					' result that places x after y, so higher slip codes come first.
					Dim index1 As Double = CType(x, GoodsLog1).slipCode
					Dim index2 As Double = CType(y, GoodsLog1).slipCode
					' The slip code decides only when the two codes differ by more than 1.
					' Otherwise slipIndex decides. For example, slips 10 and 11 are ordered by
					' slipIndex.
					If Math.Abs(index2 - index1) > 1 Then
						If index2 - index1 > Int32.MaxValue Then
							Return Int32.MaxValue
						ElseIf index2 - index1 < Int32.MinValue Then
							Return Int32.MinValue
						End If
						Return index2 - index1
					Else
						' Both sort directions order by slip index the same way, as x minus y.
						Dim index11 As Integer = CType(x, GoodsLog1).slipIndex
						Dim index22 As Integer = CType(y, GoodsLog1).slipIndex
						Return index11 - index22
					End If
				End If
			Else
                Return gy.CompareTo(gx)
            End If
        Else
            '昇順
            If gx = gy Then
				' Type 0 reverses the section order of the non-zero branch, returning sy - sx.
				If gx = Nothing Then
                Dim sx As Integer = 0
                Dim sy As Integer = 0
                Integer.TryParse(CType(x, GoodsLog1).goodsDR("SectionCode").ToString, sx)
                Integer.TryParse(CType(y, GoodsLog1).goodsDR("SectionCode").ToString, sy)
                Return sy - sx
				Else
					' With type 0, slips 10 and 13 give 10 - 13 = -3, so lower slip codes come
					' first, the opposite of the non-zero branch.
					Dim index1 As Double = CType(x, GoodsLog1).slipCode
					Dim index2 As Double = CType(y, GoodsLog1).slipCode
					' The slip code decides only when the two codes differ by more than 1.
					' Otherwise slipIndex decides.
					If Math.Abs(index1 - index2) > 1 Then
						If index1 - index2 > Int32.MaxValue Then
							Return Int32.MaxValue
						ElseIf index1 - index2 < Int32.MinValue Then
							Return Int32.MinValue
						End If
						Return index1 - index2
					Else
						Dim index11 As Integer = CType(x, GoodsLog1).slipIndex
						Dim index22 As Integer = CType(y, GoodsLog1).slipIndex
						Return index11 - index22
					End If
				End If
			Else
                Return gx.CompareTo(gy)
            End If
        End If

    End Function
End Class
