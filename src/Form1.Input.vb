' Sets up the rework station's input side and turns barcode scans into actions. On load it
' captions the repair and scrap buttons from app settings, rewrites this machine's code table in
' SQL Server, loads the model list and opens the scanner's serial port. Scanner text arrives on
' the serial event thread and is buffered until a CR or LF appears. It is then passed to the UI
' thread, where DoProcess puts it in the entry box and calls MainProcess; a key press in that box
' also calls MainProcess. MainProcess reads operator badges and 10-digit part codes. varoperator,
' varcodmod and varqrcode are shared state, cleared by logout, cancel and the shift timer.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' A varoperator of 0 means nobody is logged in; MainProcess and ButtonRFN_Click both test
        ' for it.
        varoperator = 0
        varcodadj = 0
        TextBoxOpr.Text = "Eseguire Login Operatore"

        ' The same setting keys, FIX1..FIX20 and SCRAP1..SCRAP20, are written to the database
        ' below, so button captions and table descriptions come from one source.
        ButtonFIX1.Text = AppSettings("FIX1")
        ButtonFIX2.Text = AppSettings("FIX2")
        ButtonFIX3.Text = AppSettings("FIX3")
        ButtonFIX4.Text = AppSettings("FIX4")
        ButtonFIX5.Text = AppSettings("FIX5")
        ButtonFIX6.Text = AppSettings("FIX6")
        ButtonFIX7.Text = AppSettings("FIX7")
        ButtonFIX8.Text = AppSettings("FIX8")
        ButtonFIX9.Text = AppSettings("FIX9")
        ButtonFIX10.Text = AppSettings("FIX10")
        ButtonFIX11.Text = AppSettings("FIX11")
        ButtonFIX12.Text = AppSettings("FIX12")
        ButtonFIX13.Text = AppSettings("FIX13")
        ButtonFIX14.Text = AppSettings("FIX14")
        ButtonFIX15.Text = AppSettings("FIX15")
        ButtonFIX16.Text = AppSettings("FIX16")
        ButtonFIX17.Text = AppSettings("FIX17")
        ButtonFIX18.Text = AppSettings("FIX18")
        ButtonFIX19.Text = AppSettings("FIX19")
        ButtonFIX20.Text = AppSettings("FIX20")

        ButtonSCRAP1.Text = AppSettings("SCRAP1")
        ButtonSCRAP2.Text = AppSettings("SCRAP2")
        ButtonSCRAP3.Text = AppSettings("SCRAP3")
        ButtonSCRAP4.Text = AppSettings("SCRAP4")
        ButtonSCRAP5.Text = AppSettings("SCRAP5")
        ButtonSCRAP6.Text = AppSettings("SCRAP6")
        ButtonSCRAP7.Text = AppSettings("SCRAP7")
        ButtonSCRAP8.Text = AppSettings("SCRAP8")
        ButtonSCRAP9.Text = AppSettings("SCRAP9")
        ButtonSCRAP10.Text = AppSettings("SCRAP10")
        ButtonSCRAP11.Text = AppSettings("SCRAP11")
        ButtonSCRAP12.Text = AppSettings("SCRAP12")
        ButtonSCRAP13.Text = AppSettings("SCRAP13")
        ButtonSCRAP14.Text = AppSettings("SCRAP14")
        ButtonSCRAP15.Text = AppSettings("SCRAP15")
        ButtonSCRAP16.Text = AppSettings("SCRAP16")
        ButtonSCRAP17.Text = AppSettings("SCRAP17")
        ButtonSCRAP18.Text = AppSettings("SCRAP18")
        ButtonSCRAP19.Text = AppSettings("SCRAP19")
        ButtonSCRAP20.Text = AppSettings("SCRAP20")

        Try

            ' Every row for 'RS12REWORKFIX' is removed before the 40 rows are inserted again, so
            ' running this on each load does not duplicate Ids.
            Dim QueryDelete As New SqlClient.SqlCommand("DELETE FROM SOLVOZO.dbo.SLS_OBJECTIFICATION_SCRAP_CODE WHERE ID_Machine = 'RS12REWORKFIX'", ConnDB)

            Dim QueryInsertFIX As SqlClient.SqlCommand
            Dim QueryInsertSCRAP As SqlClient.SqlCommand

            ' ConnDB is shared by every query in the form, so each phase opens and closes it, and
            ' each Catch closes it so the next Try can open it.
            ConnDB.Open()
            QueryDelete.ExecuteNonQuery()
            ConnDB.Close()

            ConnDB.Open()

            Dim ii As Integer = 1
            Do
                ' FIX codes get Ids 1 to 20. Each description gets a leading space.
                QueryInsertFIX = New SqlCommand("INSERT INTO SOLVOZO.DBO.SLS_OBJECTIFICATION_SCRAP_CODE (Id, ID_Machine, Description) values (@Id, 'RS12REWORKFIX', @Description)", ConnDB)
                QueryInsertFIX.Parameters.AddWithValue("@Id", ii)
                QueryInsertFIX.Parameters.AddWithValue("@Description", " " & AppSettings("FIX" & ii))
                QueryInsertFIX.ExecuteNonQuery()
                ii += 1
            Loop While ii <= 20

            ii = 1
            Do
                QueryInsertSCRAP = New SqlCommand("INSERT INTO SOLVOZO.DBO.SLS_OBJECTIFICATION_SCRAP_CODE (Id, ID_Machine, Description) values (@Id, 'RS12REWORKFIX', @Description)", ConnDB)
                ' SCRAP codes are shifted by 20 to avoid the FIX Ids: SCRAP1 gets Id 21 and
                ' SCRAP20 gets Id 40.
                QueryInsertSCRAP.Parameters.AddWithValue("@Id", ii + 20)
                QueryInsertSCRAP.Parameters.AddWithValue("@Description", " " & AppSettings("SCRAP" & ii))
                QueryInsertSCRAP.ExecuteNonQuery()
                ii += 1
            Loop While ii <= 20

            ConnDB.Close()

        Catch ex As Exception
            ' If an insert fails after the delete, the table keeps only the rows written so far.
            ' Loading carries on after the message.
            ConnDB.Close()
            MessageBox.Show("Errore Aggiornamento Database Codici Riparazione e Scarto: " & ex.Message)
        End Try

        Try

            Dim QueryRead As New SqlClient.SqlCommand("SELECT * FROM [SOLVOZO].[dbo].[SLS_MODEL] ORDER BY ID ASC", ConnDB)

            ConnDB.Open()

            Dim drRead As SqlDataReader = QueryRead.ExecuteReader

            ' Rows keep the ORDER BY ID order, so a ListBoxMOD index is also a dtmodel row index.
            ' ButtonSMD_Click and ListBoxMOD_SelectedIndexChanged depend on this. Column 0 is the
            ' value stored in varcodmod, and column 2 is the text shown.
            dtmodel.Load(drRead)

            ConnDB.Close()

        Catch ex As Exception
            ConnDB.Close()
            MessageBox.Show("Errore Lettura Modelli: " & ex.Message)
        End Try

        For Each r As DataRow In dtmodel.Rows
            ' Each entry shows column 0 in brackets, then column 2; a failed read leaves the list
            ' empty.
            ListBoxMOD.Items.Add("[" & r.Item(0) & "] " & r.Item(2))
        Next

        UpdateGraph()

        SPGryphonOpen()

    End Sub

    ''' <summary>
    ''' Closes the port first, so calling this again applies fresh settings. It uses the port name
    ''' and baud rate from settings, 8 data bits, no parity, one stop bit and RTS handshake. If a
    ''' setting is bad or the port is busy, a message box is shown and the port stays closed.
    ''' </summary>
    Private Sub SPGryphonOpen()

        Try

            SPGryphonClose()

            SerialPortGryphon.PortName = AppSettings("COM_PORT")
            SerialPortGryphon.BaudRate = AppSettings("COM_BAUD_RATE")
            SerialPortGryphon.Parity = Parity.None
            SerialPortGryphon.DataBits = 8
            SerialPortGryphon.StopBits = StopBits.One
            SerialPortGryphon.Handshake = Handshake.RequestToSend
            SerialPortGryphon.DtrEnable = True
            SerialPortGryphon.RtsEnable = True
            SerialPortGryphon.NewLine = vbCr
            SerialPortGryphon.ReadTimeout = 250
            SerialPortGryphon.WriteTimeout = 250

            SerialPortGryphon.Open()

        Catch ex As Exception
            MessageBox.Show("Errore: " & ex.Message)
        End Try

    End Sub

    Private Sub SPGryphonClose()
        Try
            If SerialPortGryphon.IsOpen = True Then
                SerialPortGryphon.Close()
                SerialPortGryphon.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show("Errore: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a serial worker thread. Pieces of text build up in spDrLine over several events
    ''' until a CR or LF arrives. The whole chunk then moves to spBuffer, and Invoke runs DoProcess
    ''' on the UI thread, which is needed because it touches controls. Invoke waits for DoProcess to
    ''' finish, so this handler cannot overwrite spBuffer before it is read.
    ''' </summary>
    Private Sub SerialPortGryphon_DataReceived(sender As Object, e As SerialDataReceivedEventArgs) Handles SerialPortGryphon.DataReceived
        Try
            If SerialPortGryphon.IsOpen = True Then
                spDrLine &= SerialPortGryphon.ReadExisting()
                If (InStr(1, spDrLine, vbCr) > 0) Or (InStr(1, spDrLine, vbLf) > 0) Then
                    spBuffer = spDrLine
                    spDrLine = ""
                    Me.Invoke(New EventHandler(AddressOf DoProcess))
                Else
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Errore: " & ex.Message)
        End Try

    End Sub

    Private Sub DoProcess()
        TextBoxDataEnty.Text = ""
        ' A buffer of 10 or more characters is cut to 10, which drops the CR or LF after a
        ' 10-digit code: "1234567890" plus CR gives "1234567890". A shorter buffer loses its CR or
        ' LF and is cut to 8, so a badge such as "OPR'1#" still ends with "#".
        If Len(spBuffer) < 10 Then
            TextBoxDataEnty.Text = Strings.Left(spBuffer.TrimEnd(ControlChars.Cr, ControlChars.Lf), 8)
        Else
            TextBoxDataEnty.Text = Strings.Left(spBuffer, 10)
        End If
        ' MainProcess reads TextBoxDataEnty, not spBuffer, so the trimmed text above is what gets
        ' classified.
        MainProcess()
    End Sub

    ''' <summary>
    ''' Logs out and drops the current part, but leaves the data grids as they are, unlike
    ''' ButtonRFN_Click and ButtonARF_Click.
    ''' </summary>
    Private Sub ButtonLogOut_Click(sender As Object, e As EventArgs) Handles ButtonLogOut.Click

        varoperator = 0
        varcodmod = 0
        varqrcode = ""
        TextBoxQR.Text = ""
        TextBoxMod.Text = ""
        TextBoxSelMod.Text = ""
        TextBoxOpr.Text = "Eseguire Login Operatore"
        GroupBoxMOD.Visible = False
        GroupBoxADJ.Visible = True

    End Sub

    ''' <summary>
    ''' Starts a new refurbished part with a generated code. It needs a logged-in operator.
    ''' </summary>
    Private Sub ButtonRFN_Click(sender As Object, e As EventArgs) Handles ButtonRFN.Click
        If varoperator <> 0 Then

            varqrcode = ""
            varcodmod = 0
            TextBoxQR.Text = ""
            TextBoxMod.Text = ""
            TextBoxSelMod.Text = ""
            DataGridViewCA.DataSource = Nothing
            DataGridViewHE.DataSource = Nothing
            DataGridViewIL.DataSource = Nothing
            DataGridViewRH.DataSource = Nothing
            DataGridViewRI.DataSource = Nothing
            DataGridViewRF.DataSource = Nothing

            Dim readcfg As Integer

            Dim varcfg2 = "F000000000"

            ' RFNCOUNT must be at least 10 characters, with digits in positions 1 to 9. Example:
            ' "F000000041" gives 41 + 1 = 42.
            readcfg = CInt(config.AppSettings.Settings("RFNCOUNT").Value.Substring(1, 9)) + 1

            ' Pads with the leading characters of "F000000000": 42 has 2 digits, so 8 characters
            ' are kept, giving "F000000042". This method only reads the counter and never stores
            ' the new value.
            varcfg2 = varcfg2.Substring(0, 10 - CStr(readcfg).Length)
            varqrcode = varcfg2 & readcfg
            TextBoxQR.Text = varqrcode

            GroupBoxADJ.Visible = False
            ' The model panel is shown because a generated code has no known model;
            ' ButtonSMD_Click completes the choice.
            GroupBoxMOD.Visible = True

            ListBoxMOD.SelectedIndex = -1
            TextBoxSelMod.Text = "Seleziona Modello"
        Else
            MessageBox.Show("Eseguire Login Operatore")
        End If

    End Sub

    ''' <summary>
    ''' Sets the model by the selected row number; with no selection it only repeats the prompt.
    ''' </summary>
    Private Sub ButtonSMD_Click(sender As Object, e As EventArgs) Handles ButtonSMD.Click

        If ListBoxMOD.SelectedIndex <> -1 Then
            varcodmod = dtmodel.Rows(ListBoxMOD.SelectedIndex).Item(0)
            TextBoxMod.Text = dtmodel.Rows(ListBoxMOD.SelectedIndex).Item(2)

            GroupBoxMOD.Visible = False
            GroupBoxADJ.Visible = True
        Else
            TextBoxSelMod.Text = "Seleziona Modello Evaporatore"
        End If

    End Sub

    ''' <summary>
    ''' Drops the current part and grids but keeps the operator logged in.
    ''' </summary>
    Private Sub ButtonARF_Click(sender As Object, e As EventArgs) Handles ButtonARF.Click

        varqrcode = ""
        varcodmod = 0
        TextBoxQR.Text = ""
        TextBoxMod.Text = ""
        TextBoxSelMod.Text = ""

        GroupBoxMOD.Visible = False
        GroupBoxADJ.Visible = True

        DataGridViewCA.DataSource = Nothing
        DataGridViewHE.DataSource = Nothing
        DataGridViewIL.DataSource = Nothing
        DataGridViewRH.DataSource = Nothing
        DataGridViewRI.DataSource = Nothing
        DataGridViewRF.DataSource = Nothing

    End Sub

    Private Sub ListBoxMOD_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxMOD.SelectedIndexChanged
        If ListBoxMOD.SelectedIndex > -1 Then
            TextBoxSelMod.Text = "Selezionato: " & dtmodel.Rows(ListBoxMOD.SelectedIndex).Item(2)
        Else
            TextBoxSelMod.Text = "Seleziona Modello"
        End If
    End Sub

    ''' <summary>
    ''' Resets at 06:00, 14:00 and 22:00 during the first 35 seconds of the hour. Several ticks can
    ''' fall in that window. Later ticks find varoperator already 0, so they replace the logout
    ''' message with an empty box.
    ''' </summary>
    Private Sub TimerStShift_Tick(sender As Object, e As EventArgs) Handles TimerStShift.Tick

        If ((Hour(Now) = 6 Or Hour(Now) = 14 Or Hour(Now) = 22) And (Minute(Now) = 0 And Second(Now) < 35)) Then

            If varoperator <> 0 Then
                TextBoxOpr.Text = "Eseguito Logout Automatico"
            Else
                TextBoxOpr.Text = ""
            End If

            varoperator = 0
            varcodmod = 0
            varqrcode = ""
            TextBoxQR.Text = ""
            TextBoxMod.Text = ""
            TextBoxSelMod.Text = ""
            TextBoxCAdj.Text = ""
            GroupBoxMOD.Visible = False
            GroupBoxADJ.Visible = True

            ChartActShift.Series("OK").Points.Clear()
            ChartActShift.Series("KO").Points.Clear()

            DataGridViewCA.DataSource = Nothing
            DataGridViewHE.DataSource = Nothing
            DataGridViewIL.DataSource = Nothing
            DataGridViewRH.DataSource = Nothing
            DataGridViewRI.DataSource = Nothing
            DataGridViewRF.DataSource = Nothing

        End If

    End Sub

    ''' <summary>
    ''' KeyDown fires before the typed character is added. The check in MainProcess therefore sees
    ''' the text as it was before this key, so the key after the 10th digit (such as Enter) triggers
    ''' processing.
    ''' </summary>
    Private Sub TextBoxDataEnty_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxDataEnty.KeyDown
        MainProcess()
    End Sub

    Sub MainProcess()

        ' Nothing is processed until the text ends in "#" (a badge) or reaches 10 characters (a
        ' part code).
        If Strings.Right(TextBoxDataEnty.Text, 1) = "#" Or Len(TextBoxDataEnty.Text) >= 10 Then

            Dim vartextbox = Strings.Left(TextBoxDataEnty.Text, 4)

            '****** Check Tipo Barcode ******'
            If vartextbox = "OPR'" Then

                ' "OPR'12#" becomes "12" and then 12. Text that is not numeric becomes 0. The
                ' number selects the setting "OPR12", and an empty value rejects the badge.
                varoperator = Replace(TextBoxDataEnty.Text, "OPR'", "")
                varoperator = Replace(varoperator, "#", "")

                Try
                    varoperator = CInt(varoperator)
                Catch
                    varoperator = 0
                End Try

                If AppSettings("OPR" & varoperator) = "" Then
                    varoperator = 0
                    TextBoxOpr.Text = "Operatore Non Riconosciuto"
                    TextBoxDataEnty.Text = ""
                Else
                    TextBoxOpr.Text = AppSettings("OPR" & varoperator)
                    TextBoxDataEnty.Text = ""
                End If
            End If

            ' A badge read just now may have set varoperator. The pass then continues here with an
            ' empty entry box, and the "OPR'" prefix test keeps the error message from showing.
            If varoperator <> 0 Then


                ' Separators are removed, so "123-456.789,0" becomes "1234567890".
                TextBoxDataEnty.Text = TextBoxDataEnty.Text.Replace("-", "")
                TextBoxDataEnty.Text = TextBoxDataEnty.Text.Replace(".", "")
                TextBoxDataEnty.Text = TextBoxDataEnty.Text.Replace(",", "")

                If vartextbox <> "OPR'" And (Not (IsNumeric(TextBoxDataEnty.Text)) Or Len(TextBoxDataEnty.Text) > 10) Then
                    MessageBox.Show("Barcode non riconosciuto!", "Info")
                    TextBoxDataEnty.Text = ""
                End If

                '****** Lettura Barcode Evaporatore ******'
                If IsNumeric(TextBoxDataEnty.Text) And Len(TextBoxDataEnty.Text) = 10 Then

                    varqrcode = TextBoxDataEnty.Text
                    TextBoxQR.Text = varqrcode
                    varcodmod = 0
                    TextBoxMod.Text = ""
                    TextBoxDataEnty.Text = ""
                    GroupBoxMOD.Visible = False
                    GroupBoxADJ.Visible = True

                    ReadCoreAssy()
                    ReadBanchiElio()
                    ReadInnerLeak()

                    If varcodmod <> 0 Then
                        Try
                            Dim iii As Integer = 0

                            ' Linear search on column 0. If no row matches, the index goes past
                            ' the last row and the exception lands in the Catch, which reports it
                            ' and clears varcodmod.
                            Do Until dtmodel.Rows(iii).Item(0) = varcodmod
                                iii += 1
                            Loop

                            TextBoxMod.Text = dtmodel.Rows(iii).Item(2)
                        Catch
                            MessageBox.Show("Codice Modello Non Trovato in Lista Modelli")
                            varcodmod = 0
                        End Try

                    Else
                        ' No model is known, so the operator must pick one in the model panel.
                        GroupBoxMOD.Visible = True
                        GroupBoxADJ.Visible = False
                        ListBoxMOD.SelectedIndex = -1
                        TextBoxSelMod.Text = "Seleziona Modello"
                    End If

                    ' The rework history reads run whether or not a model was found.
                    ReadRWElio()
                    ReadRWInnerLeak()
                    ReadRWFix()

                End If

            Else
                ' A badge that failed has already shown "Operatore Non Riconosciuto", so only
                ' other input gets the login prompt.
                If vartextbox <> "OPR'" Then
                    MessageBox.Show("Eseguire Login Operatore", "Info")
                    TextBoxDataEnty.Text = ""
                End If
            End If

        End If

    End Sub


End Class
