''' <summary>The rules that the jobs rest on.</summary>
Public Class RuleTests
    Inherits StationTest

    <Test>
    Public Sub History_KeepsTheLatestCoreAssembly_AndJoinsEachBenchRowToItsCode()
        ' The RS2 assembly record is older than the RS1 one, so only the later RS1 record remains
        ' in CA.
        StandIn.Record("3000000001", "RS2COREASSY1", 3, Now.AddHours(-4), "")
        StandIn.Record("3000000001", "RS1COREASSY1", 3, Now.AddHours(-3), "")
        StandIn.Query("INSERT INTO SLS_OBJECTIFICATION_SCRAP_CODE (Id, ID_Machine, Description) VALUES ('7', 'RS1BANCOELIO2', 'Perdita Saldatura')")
        StandIn.Record("3000000001", "RS1BANCOELIO2", 3, Now.AddHours(-2), "7")
        StandIn.Record("3000000001", "RS1BANCOELIO2", 3, Now.AddHours(-1), "")
        ' Three bench rows carry the codes 7, empty and "1,7". The grid still shows two
        ' descriptions, in the order asserted.
        StandIn.Record("3000000001", "RS1BANCOELIO2", 3, Now, "1,7")
        Scan("OPR'1#")
        Scan("3000000001")
        Assert.That(Grid("CA").Rows.Count, [Is].EqualTo(1))
        Assert.That(Grid("CA").Rows(0)("Linea"), [Is].EqualTo("RS1"))
        Assert.That(Grid("HE").Rows.Cast(Of DataRow)().Select(Function(r) r("Descrizione")), [Is].EqualTo({"Conforme", "Perdita Saldatura"}))
    End Sub

    <Test>
    Public Sub ModelCodeMissingFromTheList_IsReportedAndLeftEmpty()
        ' Model 99 is not in the list. The scan reports it, and a verdict afterwards treats the
        ' part as unset.
        StandIn.Record("3000000002", "RS1INNERLEAK", 99, Now, "")
        Scan("OPR'1#")
        Scan("3000000002")
        Assert.That(Messages, [Is].EqualTo({"Codice Modello Non Trovato in Lista Modelli"}))
        Assert.That(Text("TextBoxMod"), [Is].Empty)
        Click("ButtonFIX1")
        Assert.That(Messages, [Is].EqualTo({"Leggi QR o Sel. Orfano e Modello"}))
    End Sub

    <Test>
    Public Sub NonNumericCode_IsRefused()
        Scan("OPR'1#")
        Scan("12345ABCDE")
        ' Letters make the code invalid, and the QR box stays empty.
        Assert.That(Messages, [Is].EqualTo({"Barcode non riconosciuto!"}))
        Assert.That(Text("TextBoxQR"), [Is].Empty)
    End Sub

    <Test>
    Public Sub VerdictWithAnEmptySetting_IsNotHandled()
        Scan("OPR'1#")
        ' No part has been scanned, yet the empty setting is reported rather than the request for
        ' a part.
        Click("ButtonFIX20")
        Assert.That(Messages, [Is].EqualTo({"Riparazione Non Gestita"}))
        Click("ButtonADJ_SCRAP")
        Click("ButtonSCRAP20")
        Assert.That(Messages, [Is].EqualTo({"Scarto Non Gestito"}))
    End Sub

    <Test>
    Public Sub VerdictWithoutAPart_AsksForOne()
        Scan("OPR'1#")
        ' With an operator logged in but no part, a verdict asks for a QR or an orphan and a
        ' model.
        Click("ButtonFIX1")
        Assert.That(Messages, [Is].EqualTo({"Leggi QR o Sel. Orfano e Modello"}))
    End Sub
End Class
