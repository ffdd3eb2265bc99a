''' <summary>
''' Pins the SQL date text the CaltaVik.Globals helpers produce: unpadded parts with milliseconds, a
''' quoted date, null for DBNull, and a zero-padded quoted date.
''' </summary>
Public Class GlobalsTests

    <Fact>
    Public Sub DateHelpersWriteTheLiteralsTheSqlTextUses()
        Dim d As New Date(2026, 3, 7, 9, 5, 4, 21)
        Assert.Equal("3/7/2026 9:5:4.021", CaltaVik.Globals.DateTime2SQL(d))
        Assert.Equal("'3/7/2026'", CaltaVik.Globals.Date2SqlStr(d))
        Assert.Equal("null", CaltaVik.Globals.Date2SqlStr(DBNull.Value))
        Assert.Equal("'03/07/2026'", CaltaVik.Globals.Date2SqlStrExact(d))
    End Sub

End Class
