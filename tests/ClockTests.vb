''' <summary>
''' Cases that hang on the time of day. The test command runs each category under libfaketime:
''' At2200 from 22:00:00 on 31 December, Night at 03:00 on 1 January.
''' </summary>
<Explicit>
Public Class ClockTests
    Inherits StationTest

    <Test, Category("At2200"), Order(1)>
    Public Sub ShiftChange_LogsTheOperatorOutAndClearsTheChart()
        StandIn.Record("4000000001", "RS1COREASSY1", 1, #12/31/2026 08:00:00 PM#, "")
        Scan("OPR'1#")
        Scan("4000000001")
        Click("ButtonFIX1")
        Assert.That(Bars("OK"), [Is].Not.Empty)
        Scan("4000000001")
        Raise(Part(Of Timer)("TimerStShift"), "OnTick", EventArgs.Empty)
        Assert.That(Text("TextBoxOpr"), [Is].EqualTo("Eseguito Logout Automatico"))
        Assert.That(Text("TextBoxQR") & Bars("OK") & Bars("KO"), [Is].Empty)
        Assert.That(Grid("CA"), [Is].Null)
    End Sub

    <Test, Category("At2200")>
    Public Sub EveningShift_CountsFrom2200()
        ShiftChart({#12/31/2026 09:59:59 PM#, #12/31/2026 10:00:00 PM#})
        Assert.That(Bars("OK"), [Is].EqualTo("Evaporatore 450=1 Evaporatore 750=1"))
    End Sub

    <Test, Category("Night")>
    Public Sub NightShift_CountsFrom2200OfTheLastDayOfTheMonthBefore()
        ShiftChart({#12/31/2026 09:59:59 PM#, #12/31/2026 10:30:00 PM#, #1/1/2027 2:00:00 AM#, #1/1/2027 6:00:01 AM#})
        Assert.That(Bars("OK"), [Is].EqualTo("Evaporatore 450=1 Evaporatore 750=2"))
    End Sub

    ''' <summary>Repairs of model 3 at the given times, then a repair of model 1 now, which redraws the chart.</summary>
    Private Sub ShiftChart(times As Date())
        StandIn.Query("DELETE FROM SLS_OBJECTIFICATION WHERE ID_Machine = 'RS12REWORKFIX'")
        For Each time In times
            StandIn.Record("4000000002", "RS12REWORKFIX", 3, time, "2")
        Next
        StandIn.Record("4000000003", "RS1COREASSY1", 1, #12/31/2026 08:00:00 PM#, "")
        Scan("OPR'1#")
        Scan("4000000003")
        Click("ButtonFIX1")
    End Sub
End Class
