Imports Xunit

Public Class MainClassTests
    ' The metadata step turns a month name into its number, then the number into the full name.
    <Fact>
    Public Sub MonthNameBecomesNumberThenFullName()
        Dim main As New MainClass
        Assert.Equal("9", main.subMonthNameToNumber("Sep"))
        Assert.Equal("September", main.subMonthNumberToName(main.subMonthNameToNumber("Sep")))
        Assert.Equal("sept", main.subMonthNameToNumber("sept"))
        Assert.Equal("13", main.subMonthNumberToName("13"))
    End Sub
End Class
