''' <summary>
''' The agent service (006) starting as the service manager starts it, over the stand-ins.
''' </summary>
Public Class ServiceTests

    <Fact>
    Public Sub StartsLogsInToMiteniaAndLogsItsStart()
        Using fixture As New ServiceFixture()
            Dim log As New EventLog("IserverLog")
            Assert.Contains(log.Entries.Cast(Of EventLogEntry)(), Function(e) e.Message.StartsWith("Starting Iserver Service "))
            Assert.Contains(IO.File.ReadAllLines(IO.Path.Combine(TestEnv.WebServiceOut, "calls.log")), Function(l) l.Contains("RegisterOnliner"))
        End Using
    End Sub

End Class
