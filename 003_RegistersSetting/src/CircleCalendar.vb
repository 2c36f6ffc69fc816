''' <summary>
''' Holds the weekday bits of the DayOfWeek columns (campaign, mix-match, member price): Sunday 1,
''' Monday 2 up to Saturday 64, the same bits DB_PriceRow.vb tests against Date.DayOfWeek.
''' </summary>
Public Class CircleCalendar

    <Flags()> _
    Public Enum WeekOfDay
        Sun = 1
        Mon = 2
        Tue = 4
        Wed = 8
        Thi = 16
        Fri = 32
        Sat = 64
        All = Sun Or Mon Or Tue Or Wed Or Thi Or Fri Or Sat
    End Enum

End Class
