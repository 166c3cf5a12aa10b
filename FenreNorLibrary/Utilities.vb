''' <summary>What the pages share: the month and year lists of their drop-downs, and picture resizing.</summary>
Partial Public Class Utilities

    ''' <summary>Month (1 to 12, unpadded) and MonthLong (its name).</summary>
    Public Sub GetMonthList(ByRef dt As DataTable)
        If dt Is Nothing Then dt = New DataTable
        dt.Columns.Add("Month", GetType(Integer))
        dt.Columns.Add("MonthLong")
        For m = 1 To 12
            dt.Rows.Add(m, CultureInfo.InvariantCulture.DateTimeFormat.GetMonthName(m))
        Next
    End Sub

    ''' <summary>Year: Count years from StartYear.</summary>
    Public Sub GetYearList(ByRef dt As DataTable, ByVal StartYear As Integer, ByVal Count As Integer)
        If dt Is Nothing Then dt = New DataTable
        dt.Columns.Add("Year", GetType(Integer))
        For y = StartYear To StartYear + Count - 1
            dt.Rows.Add(y)
        Next
    End Sub

    ''' <summary>Replaces Img with a copy of Width by Height pixels.</summary>
    Public Sub ResizeImage(ByRef Img As Image, ByVal Width As Integer, ByVal Height As Integer)
        Img = New Bitmap(Img, Width, Height)
    End Sub

End Class
