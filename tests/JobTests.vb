Imports System.Configuration

''' <summary>One test for each job of the station.</summary>
Public Class JobTests
    Inherits StationTest

    ''' <summary>
    ''' Runs on the window that SetUp has already shown. No other Run has cleared Messages since
    ''' then, so it still holds every box that Show raised.
    ''' </summary>
    <Test>
    Public Sub Start_WritesTheCodeTableAndListsTheModels()
        ' The one box at start is the serial scanner's, which cannot open here.
        Assert.That(Messages, Has.Count.EqualTo(1).And.All.StartsWith("Errore: "))
        ' The store lasts for the whole run, so this reads back whatever the rework machine's code
        ' rows are after start-up.
        Dim codes = StandIn.Query("SELECT Id, Description FROM SLS_OBJECTIFICATION_SCRAP_CODE WHERE ID_Machine = 'RS12REWORKFIX' ORDER BY Id")
        Assert.That(codes.Rows.Count, [Is].EqualTo(40))
        ' Each description starts with a space before the configured text. Scrap codes sit 20
        ' above fix codes: FIX3 is id 3 and SCRAP3 is id 23, which matches the "23" written by
        ' ScrapVerdict below.
        Assert.That(codes.Select("Id = '3'")(0)("Description"), [Is].EqualTo(" " & ConfigurationManager.AppSettings("FIX3")))
        Assert.That(codes.Select("Id = '23'")(0)("Description"), [Is].EqualTo(" " & ConfigurationManager.AppSettings("SCRAP3")))
        ' Entries read "[code] name". The other tests map code 1 to Evaporatore 450, code 2 to 600
        ' and code 3 to 750.
        Assert.That(Part(Of ListBox)("ListBoxMOD").Items, [Is].EqualTo({"[1] Evaporatore 450", "[2] Evaporatore 600", "[3] Evaporatore 750"}))
        Assert.That(Text("ButtonFIX1"), [Is].EqualTo(ConfigurationManager.AppSettings("FIX1")))
        ' A shift record of a model missing from the list stops the chart, not the later reads.
        StandIn.Record("2000000009", "RS1COREASSY1", 2, Now, "")
        ' Both records share the QR. The assembly record carries model 2 and the rework record
        ' carries model 99, and the scan afterwards still shows model 2's name.
        StandIn.Record("2000000009", "RS12REWORKFIX", 99, Now, "1")
        Try
            ' Closing and opening again makes start-up read the store with these two records in
            ' it.
            Close()
            Open()
            Scan("OPR'1#")
            Scan("2000000009")
            Assert.That(Text("TextBoxMod"), [Is].EqualTo("Evaporatore 600"))
        Finally
            ' Because the store is shared by the whole run, the model 99 row is removed here, even
            ' on failure, so it cannot reach the other tests' charts.
            StandIn.Query("DELETE FROM SLS_OBJECTIFICATION WHERE Cod_Mod = 99")
        End Try
    End Sub

    <Test>
    Public Sub BadgeLogin_ShowsTheOperator_AndAnUnknownBadgeIsRefused()
        Scan("OPR'2#")
        Assert.That(Text("TextBoxOpr"), [Is].EqualTo("Operatore 2"))
        ' The entry box is emptied once the badge is taken.
        Assert.That(Text("TextBoxDataEnty"), [Is].Empty)
        ' Fills the form's serial buffer with the carriage return included and calls DoProcess
        ' directly, so the badge arrives without the keyboard path.
        ScanWithGryphon("OPR'3#" & vbCr)
        Assert.That(Text("TextBoxOpr"), [Is].EqualTo("Operatore 3"))
        Scan("OPR'99#")
        Assert.That(Text("TextBoxOpr"), [Is].EqualTo("Operatore Non Riconosciuto"))
        ' After a refused badge, a part scan gets the login prompt, so the refused badge leaves no
        ' operator logged in.
        Scan("1111111111")
        Assert.That(Messages, [Is].EqualTo({"Eseguire Login Operatore"}))
    End Sub

    <Test>
    Public Sub Scan_FillsTheGridsAndTakesTheModelFromHistory()
        StandIn.Record("2000000001", "RS1COREASSY1", 2, Now.AddHours(-3), "")
        StandIn.Record("2000000001", "RS1BANCOELIO2", 2, Now.AddHours(-2), "")
        StandIn.Record("2000000001", "RS1INNERLEAK", 2, Now.AddHours(-1), "")
        ' Gives code 5 a description for RS12REWORKELIO, so that the RH row can show
        ' "Ribrasatura".
        StandIn.Query("INSERT INTO SLS_OBJECTIFICATION_SCRAP_CODE (Id, ID_Machine, Description) VALUES ('5', 'RS12REWORKELIO', 'Ribrasatura')")
        StandIn.Record("2000000001", "RS12REWORKELIO", 2, Now.AddMinutes(-30), "5", "Operatore 3")
        Scan("OPR'1#")
        ' The dashes and dots are dropped and the code is shown as 2000000001. Letters are refused
        ' instead, as RuleTests checks.
        Scan("2000-000.001")
        Assert.That(Messages, [Is].Empty)
        Assert.That(Text("TextBoxQR"), [Is].EqualTo("2000000001"))
        Assert.That(Text("TextBoxMod"), [Is].EqualTo("Evaporatore 600"))
        ' Each grid is fed by its own machine's records. RF has none for this QR, so it gets the
        ' not-found row.
        Assert.That(Grid("CA").Rows.Count, [Is].EqualTo(1))
        Assert.That(Grid("HE").Rows(0)("Banco"), [Is].EqualTo("RS1BANCOELIO2"))
        Assert.That(Grid("IL").Rows(0)("Linea"), [Is].EqualTo("RS1"))
        Assert.That(Grid("RH").Rows(0)("Operatore"), [Is].EqualTo("Operatore 3"))
        Assert.That(Grid("RH").Rows(0)("Descrizione"), [Is].EqualTo("Ribrasatura"))
        Assert.That(Grid("RF").Rows(0)("Info"), [Is].EqualTo("Dati Non Trovati per QR:2000000001"))
        ' The model panel stays hidden because the model came from history.
        Assert.That(Part(Of GroupBox)("GroupBoxMOD").Visible, [Is].False)
    End Sub

    <Test>
    Public Sub Scan_WithoutHistory_OpensTheModelPanel()
        Scan("OPR'1#")
        ' There are no records for this QR, so the model must be chosen by hand.
        Scan("2000000002")
        Assert.That(Grid("CA").Rows(0)("Info"), [Is].EqualTo("Dati Non Trovati per QR:2000000002"))
        Assert.That(Part(Of GroupBox)("GroupBoxMOD").Visible, [Is].True)
        Assert.That(Part(Of GroupBox)("GroupBoxADJ").Visible, [Is].False)
        Assert.That(Text("TextBoxSelMod"), [Is].EqualTo("Seleziona Modello"))
    End Sub

    <Test>
    Public Sub PartWithoutLabel_GetsTheNextFCode_ThenAModelOrIsCancelled()
        ' Example: a saved "F000000041" gives 41, so the next code shown is "F000000042", padded
        ' to nine digits.
        Dim last = CInt(SavedRfnCount().Substring(1))
        Scan("OPR'1#")
        Click("ButtonRFN")
        Assert.That(Text("TextBoxQR"), [Is].EqualTo("F" & (last + 1).ToString("000000000")))
        ' The first press only opens the choice and changes the prompt. Selecting an item previews
        ' it, and the second press confirms the model and shows the verdict panel.
        Click("ButtonSMD")
        Assert.That(Text("TextBoxSelMod"), [Is].EqualTo("Seleziona Modello Evaporatore"))
        Part(Of ListBox)("ListBoxMOD").SelectedIndex = 2
        Assert.That(Text("TextBoxSelMod"), [Is].EqualTo("Selezionato: Evaporatore 750"))
        Click("ButtonSMD")
        Assert.That(Text("TextBoxMod"), [Is].EqualTo("Evaporatore 750"))
        Assert.That(Part(Of GroupBox)("GroupBoxADJ").Visible, [Is].True)
        Click("ButtonRFN")
        ' ButtonARF cancels a fresh F-code. It clears the code and the model and hides the model
        ' panel.
        Click("ButtonARF")
        Assert.That(Text("TextBoxQR") & Text("TextBoxMod"), [Is].Empty)
        Assert.That(Part(Of GroupBox)("GroupBoxMOD").Visible, [Is].False)
    End Sub

    <Test, SetCulture("it-IT")>
    Public Sub FixVerdict_WritesTheRowAndCountsItPerModelInTheShiftChart()
        ' Old rework rows are removed so that the chart counts only the rows recorded here plus
        ' the verdict below.
        StandIn.Query("DELETE FROM SLS_OBJECTIFICATION WHERE ID_Machine = 'RS12REWORKFIX'")
        StandIn.Record("2000000003", "RS1COREASSY1", 1, Now.AddHours(-1), "")
        StandIn.Record("2000000004", "RS12REWORKFIX", 1, Now, "22")
        StandIn.Record("2000000005", "RS12REWORKFIX", 1, Now, "3")
        StandIn.Record("2000000006", "RS12REWORKFIX", 2, Now, "25")
        Scan("OPR'1#")
        Scan("2000000003")
        ' The verdict row takes model 1 from the assembly record and the operator name in Value_1,
        ' and stores the scrap code as the string "7".
        Click("ButtonFIX7")
        Dim row = Verdicts("2000000003").Rows(0)
        Assert.That({row("Cod_Mod"), row("Scrap_Code"), row("Value_1")}, [Is].EqualTo({1, "7", "Operatore 1"}))
        ' Codes up to 20 are repaired, above 20 scrapped: model 1 has 22, 3 and 7, model 2 has 25.
        Assert.That(Bars("OK"), [Is].EqualTo("Evaporatore 450=2 Evaporatore 600=0"))
        ' KO counts 22 for model 1 and 25 for model 2.
        Assert.That(Bars("KO"), [Is].EqualTo("Evaporatore 450=1 Evaporatore 600=1"))
        ' The totals add up across models: 3 and 7 are repaired, 22 and 25 are scrapped.
        StringAssert.EndsWith("Totale Riparati: 2     Totale Scartati: 2", Text("TextBoxCAdj"))
        StringAssert.Contains("Giudizio: " & ConfigurationManager.AppSettings("FIX7"), Text("TextBoxCAdj"))
        ' The QR is cleared after a verdict, so the next part needs a new scan.
        Assert.That(Text("TextBoxQR"), [Is].Empty)
    End Sub

    <Test>
    Public Sub ScrapVerdict_OnAnFCode_WritesTheRowAndSavesTheCount()
        Scan("OPR'2#")
        Click("ButtonRFN")
        Dim code = Text("TextBoxQR")
        Part(Of ListBox)("ListBoxMOD").SelectedIndex = 0
        Click("ButtonSMD")
        Click("ButtonADJ_SCRAP")
        ' Model index 0 is model 1, and SCRAP3 writes scrap code "23".
        Click("ButtonSCRAP3")
        Dim row = Verdicts(code).Rows(0)
        Assert.That({row("Cod_Mod"), row("Scrap_Code"), row("Value_1")}, [Is].EqualTo({1, "23", "Operatore 2"}))
        ' The saved counter now equals the F-code just used, so a restart carries on from it.
        Assert.That(SavedRfnCount(), [Is].EqualTo(code))
    End Sub

    <Test>
    Public Sub PanelSwitch_ShowsEitherTheFixOrTheScrapButtons()
        ' At start, the fix buttons are shown and the scrap buttons hidden.
        Assert.That({Part(Of Button)("ButtonFIX20").Visible, Part(Of Button)("ButtonSCRAP20").Visible}, [Is].EqualTo({True, False}))
        Click("ButtonADJ_SCRAP")
        Assert.That({Part(Of Button)("ButtonFIX1").Visible, Part(Of Button)("ButtonSCRAP1").Visible}, [Is].EqualTo({False, True}))
        Click("ButtonADJ_FIX")
        Assert.That({Part(Of Button)("ButtonFIX1").Visible, Part(Of Button)("ButtonSCRAP1").Visible}, [Is].EqualTo({True, False}))
    End Sub

    <Test>
    Public Sub Logout_ClearsTheOperatorAndThePart()
        Scan("OPR'1#")
        Click("ButtonRFN")
        Click("ButtonLogOut")
        Assert.That(Text("TextBoxOpr"), [Is].EqualTo("Eseguire Login Operatore"))
        Assert.That(Text("TextBoxQR"), [Is].Empty)
        ' Logout leaves the verdict panel visible, but a verdict then asks for a login.
        Assert.That(Part(Of GroupBox)("GroupBoxADJ").Visible, [Is].True)
        Click("ButtonFIX1")
        Assert.That(Messages, [Is].EqualTo({"Eseguire Login Operatore"}))
    End Sub

    <Test>
    Public Sub Closing_IsRefusedByNoAndByTheWindowsOwnClose()
        ' The hook in Run answers the confirmation box with No.
        Answer = DialogResult.No
        Run(AddressOf Part(Of ToolStripMenuItem)("ChiudiToolStripMenuItem").PerformClick)
        Assert.That(Messages, [Is].EqualTo({"Sei Sicuro Di Volere Chiudere L'Applicazione?"}))
        ' Called outside Run. The window staying visible and undisposed shows that its own close
        ' is refused too.
        Station.Close()
        Assert.That(Station.Visible And Not Station.IsDisposed, [Is].True)
    End Sub
End Class
