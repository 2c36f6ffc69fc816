' Stand-in for Microsoft Excel driven through COM (Microsoft.Office.Interop.Excel, Windows only).
' CreateObject("Excel.Application") finds Application by its ProgId. A workbook holds its sheets'
' cells in memory; SaveAs writes the sheet's cells as tab-separated Shift_JIS text at the path given,
' whatever file format is asked for.
Namespace Global.Microsoft.Office.Interop.Excel

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Version As String = "16.0"
        Public ReadOnly Property Workbooks As New Workbooks()

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        ''' <summary>The sheets of the active (last added) workbook.</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Workbooks.Active.Worksheets
            End Get
        End Property

        ''' <summary>
        ''' Does nothing here, whereas real Excel ends its application process.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Friend Active As Workbook

        ''' <summary>A new workbook starts with three empty sheets.</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Active = New Workbook()
            Return Active
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets()

        Public Sub New()
            For i As Integer = 1 To 3
                Worksheets.List.Add(New Worksheet(Worksheets) With {.Name = "Sheet" & i})
            Next
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly List As New List(Of Worksheet)

        ''' <summary>Index counts from 1.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                ' Takes only a number, whereas real Excel also accepts a sheet name.
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly owner As Sheets
        Private ReadOnly values As New Dictionary(Of Point, Object)

        Friend Sub New(ByVal owner As Sheets)
            Me.owner = owner
        End Sub

        Public Property Name As String

        Public Property Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Object
            Get
                Dim value As Object = Nothing
                ' Gives the stored value or Nothing, whereas real Excel's Cells gives a Range
                ' object.
                values.TryGetValue(New Point(ColumnIndex, RowIndex), value)
                Return value
            End Get
            Set(ByVal value As Object)
                values(New Point(ColumnIndex, RowIndex)) = value
            End Set
        End Property

        Public Sub Delete()
            ' Removes even the last sheet, which real Excel refuses.
            owner.List.Remove(Me)
        End Sub

        Public Sub SaveAs(ByVal Filename As String, Optional ByVal FileFormat As Object = Nothing)
            Dim text As New System.Text.StringBuilder()
            If values.Count > 0 Then
                Dim rows As Integer = values.Keys.Max(Function(p) p.Y)
                Dim columns As Integer = values.Keys.Max(Function(p) p.X)
                For r As Integer = 1 To rows
                    For c As Integer = 1 To columns
                        If c > 1 Then text.Append(vbTab)
                        text.Append(Cells(r, c))
                    Next
                    text.Append(vbCrLf)
                Next
            End If
            System.IO.File.WriteAllText(Filename, text.ToString(), System.Text.Encoding.GetEncoding("shift_jis"))
        End Sub
    End Class

End Namespace
