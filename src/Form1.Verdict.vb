' Records a rework verdict for the selected part. Each scrap button stores a numeric adjustment
' code in the shared field varcodadj and then calls InsertAdj. InsertAdj maps that code to a
' configured verdict key, writes one row to the SLS_OBJECTIFICATION table and updates the summary
' text. It reads the QR code, model and operator from form-level fields, so these must be set
' before a button is pressed, and it clears them and the grids afterwards. Two toggle buttons swap
' which of the FIX and SCRAP button sets is visible.
Imports System.Configuration
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the designer's component container only when disposing is true. The Finally
        ' makes sure the base form is disposed even if that call throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form

#Region "Dichiarazione Variabili"

#End Region

#Region "Pulsanti"

#Region "S.CRAP"
    ''' <summary>
    ''' Scrap codes sit 20 above their key number: this button stores 30, which InsertAdj turns into
    ''' the key SCRAP10 while still writing 30 as the Scrap_Code.
    ''' </summary>
    Private Sub ButtonSCRAP10_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP10.Click
        varcodadj = 30
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP11_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP11.Click
        varcodadj = 31
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP12_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP12.Click
        varcodadj = 32
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP13_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP13.Click
        varcodadj = 33
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP14_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP14.Click
        varcodadj = 34
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP15_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP15.Click
        varcodadj = 35
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP16_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP16.Click
        varcodadj = 36
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP17_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP17.Click
        varcodadj = 37
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP18_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP18.Click
        varcodadj = 38
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP19_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP19.Click
        varcodadj = 39
        InsertAdj()
    End Sub

    Private Sub ButtonSCRAP20_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP20.Click
        varcodadj = 40
        InsertAdj()
    End Sub


    ''' <summary>
    ''' Shows only the FIX set, so the operator picks from one kind of verdict at a time. Changing
    ''' visibility does not touch varcodadj.
    ''' </summary>
    Private Sub ButtonADJ_FIX_Click(sender As Object, e As EventArgs) Handles ButtonADJ_FIX.Click
        ButtonSCRAP1.Visible = False
        ButtonSCRAP2.Visible = False
        ButtonSCRAP3.Visible = False
        ButtonSCRAP4.Visible = False
        ButtonSCRAP5.Visible = False
        ButtonSCRAP6.Visible = False
        ButtonSCRAP7.Visible = False
        ButtonSCRAP8.Visible = False
        ButtonSCRAP9.Visible = False
        ButtonSCRAP10.Visible = False
        ButtonSCRAP11.Visible = False
        ButtonSCRAP12.Visible = False
        ButtonSCRAP13.Visible = False
        ButtonSCRAP14.Visible = False
        ButtonSCRAP15.Visible = False
        ButtonSCRAP16.Visible = False
        ButtonSCRAP17.Visible = False
        ButtonSCRAP18.Visible = False
        ButtonSCRAP19.Visible = False
        ButtonSCRAP20.Visible = False

        ButtonFIX1.Visible = True
        ButtonFIX2.Visible = True
        ButtonFIX3.Visible = True
        ButtonFIX4.Visible = True
        ButtonFIX5.Visible = True
        ButtonFIX6.Visible = True
        ButtonFIX7.Visible = True
        ButtonFIX8.Visible = True
        ButtonFIX9.Visible = True
        ButtonFIX10.Visible = True
        ButtonFIX11.Visible = True
        ButtonFIX12.Visible = True
        ButtonFIX13.Visible = True
        ButtonFIX14.Visible = True
        ButtonFIX15.Visible = True
        ButtonFIX16.Visible = True
        ButtonFIX17.Visible = True
        ButtonFIX18.Visible = True
        ButtonFIX19.Visible = True
        ButtonFIX20.Visible = True

    End Sub

    ''' <summary>
    ''' Mirror of the FIX toggle: hides the twenty FIX buttons and shows the twenty SCRAP buttons.
    ''' </summary>
    Private Sub ButtonADJ_SCRAP_Click(sender As Object, e As EventArgs) Handles ButtonADJ_SCRAP.Click
        ButtonFIX1.Visible = False
        ButtonFIX2.Visible = False
        ButtonFIX3.Visible = False
        ButtonFIX4.Visible = False
        ButtonFIX5.Visible = False
        ButtonFIX6.Visible = False
        ButtonFIX7.Visible = False
        ButtonFIX8.Visible = False
        ButtonFIX9.Visible = False
        ButtonFIX10.Visible = False
        ButtonFIX11.Visible = False
        ButtonFIX12.Visible = False
        ButtonFIX13.Visible = False
        ButtonFIX14.Visible = False
        ButtonFIX15.Visible = False
        ButtonFIX16.Visible = False
        ButtonFIX17.Visible = False
        ButtonFIX18.Visible = False
        ButtonFIX19.Visible = False
        ButtonFIX20.Visible = False

        ButtonSCRAP1.Visible = True
        ButtonSCRAP2.Visible = True
        ButtonSCRAP3.Visible = True
        ButtonSCRAP4.Visible = True
        ButtonSCRAP5.Visible = True
        ButtonSCRAP6.Visible = True
        ButtonSCRAP7.Visible = True
        ButtonSCRAP8.Visible = True
        ButtonSCRAP9.Visible = True
        ButtonSCRAP10.Visible = True
        ButtonSCRAP11.Visible = True
        ButtonSCRAP12.Visible = True
        ButtonSCRAP13.Visible = True
        ButtonSCRAP14.Visible = True
        ButtonSCRAP15.Visible = True
        ButtonSCRAP16.Visible = True
        ButtonSCRAP17.Visible = True
        ButtonSCRAP18.Visible = True
        ButtonSCRAP19.Visible = True
        ButtonSCRAP20.Visible = True

    End Sub

#End Region
#End Region

#Region "Sub Insert"

    Sub InsertAdj()

        Dim TipoAdj As String
        Dim CodiceAdj As String
        ' Codes above 20 are scraps: 35 gives TipoAdj SCRAP and CodiceAdj 15, so the key is
        ' SCRAP15. A code of 20 or less is used unchanged as a FIX key. CodiceAdj is a String, so
        ' the number is converted implicitly.
        If varcodadj > 20 Then
            TipoAdj = "SCRAP"
            CodiceAdj = varcodadj - 20
        Else
            TipoAdj = "FIX"
            CodiceAdj = varcodadj
        End If

        ' Every condition joined by And is evaluated. VB string comparison treats a missing
        ' setting (Nothing) as equal to an empty string, so an unconfigured verdict key blocks the
        ' insert.
        If varqrcode <> "" And varcodmod <> 0 And varoperator <> 0 And AppSettings(TipoAdj & CodiceAdj) <> "" Then

            ' The machine id, Pallet 0, empty Value_2 to Value_5 and Transferred 0 are fixed. Only
            ' the QR code, model, timestamp, raw code and operator name vary.
            Using CmdDB As New SqlCommand("INSERT INTO EVANET.DBO.SLS_OBJECTIFICATION (QR_Code, ID_Machine, Cod_Mod, Date_Time, Pallet, Scrap_Code, Value_1, Value_2, Value_3, Value_4, Value_5, Transferred)" &
                                          " VALUES (@QRCode, 'RS12REWORKFIX', @CodMod, @DateTime, 0, @ScrapCode, @Value1, '', '', '', '', 0)", ConnDB)
                CmdDB.Parameters.AddWithValue("@QRCode", CStr(varqrcode))
                CmdDB.Parameters.AddWithValue("@CodMod", varcodmod)
                ' Sent as a date, so the server never reads it in another culture's day and month order.
                CmdDB.Parameters.AddWithValue("@DateTime", Now)
                ' The raw code, for example 35, is stored here, not the key number 15.
                CmdDB.Parameters.AddWithValue("@ScrapCode", CStr(varcodadj))
                ' Value_1 holds the operator's configured name, looked up by OPR followed by the
                ' operator number.
                CmdDB.Parameters.AddWithValue("@Value1", Convert.ToString(AppSettings("OPR" & varoperator)))
                ConnDB.Open()
                Try
                    CmdDB.ExecuteNonQuery()
                    ' QR codes starting with F are saved as RFNCOUNT in the configuration file,
                    ' and RefreshSection makes later AppSettings reads see the new value. Taking
                    ' the first character cannot fail on an empty string, because the outer
                    ' condition already required a non-empty code.
                    If varqrcode.ToString.Substring(0, 1) = "F" Then
                        config.AppSettings.Settings("RFNCOUNT").Value = varqrcode
                        config.Save(ConfigurationSaveMode.Modified)
                        ConfigurationManager.RefreshSection("appSettings")
                    End If
                    ConnDB.Close()
                    ' The summary shows the verdict text from the same key that passed the check,
                    ' plus the running totals contfixed and contscrap.
                    UpdateGraph()
                    TextBoxCAdj.Text = "Ultimo Inserimento: " & Now & vbNewLine
                    TextBoxCAdj.Text = TextBoxCAdj.Text & "Codice QR: " & varqrcode & "     Mod.: " & TextBoxMod.Text & vbNewLine
                    TextBoxCAdj.Text = TextBoxCAdj.Text & "Giudizio: " & AppSettings(TipoAdj & CodiceAdj) & vbNewLine
                    TextBoxCAdj.Text = TextBoxCAdj.Text & "Totale Riparati: " & contfixed & "     Totale Scartati: " & contscrap


                Catch ex As Exception
                    ' Any failure from the insert, the config save, UpdateGraph or the summary
                    ' lands here, even after the row was written. Close on an already closed
                    ' SqlConnection does nothing.
                    ConnDB.Close()
                    MessageBox.Show("Errore: " + ex.Message)
                End Try
            End Using
        ElseIf varoperator = 0 Then
            ' The operator check comes first, so a missing login is reported even when the QR code
            ' or model is also missing.
            MessageBox.Show("Eseguire Login Operatore")
        ElseIf varoperator <> 0 And AppSettings(TipoAdj & CodiceAdj) = "" Then
            ' Codes above 20 name a scrap verdict and others a repair, the same split used at the
            ' top of the method.
            If varcodadj > 20 Then
                MessageBox.Show("Scarto Non Gestito")
            Else
                MessageBox.Show("Riparazione Non Gestita")
            End If
        Else
            ' Reached only with an operator logged in and the verdict configured, so the QR code
            ' or the model is what is missing.
            MessageBox.Show("Leggi QR o Sel. Orfano e Modello")
        End If

        ' Clearing the code, QR code, model and grids forces a fresh scan and button press for the
        ' next verdict, so one read is not recorded twice.
        varcodadj = 0
        varqrcode = ""
        varcodmod = 0
        TextBoxQR.Text = ""
        TextBoxMod.Text = ""
        DataGridViewCA.DataSource = Nothing
        DataGridViewHE.DataSource = Nothing
        DataGridViewIL.DataSource = Nothing
        DataGridViewRH.DataSource = Nothing
        DataGridViewRI.DataSource = Nothing
        DataGridViewRF.DataSource = Nothing
    End Sub

#End Region

End Class
