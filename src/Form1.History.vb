' Loads the history for the scanned QR code from the objectification table into six DataGridViews,
' and draws a per-model OK/KO chart for the current shift. Each Read method clears its DataTable
' and runs a parameterized query on the shared ConnDB connection, passing varqrcode as @qr. It
' then renames the loaded columns by position and drops the ones not shown. An empty result makes
' the first row or column access throw, and the Catch replaces the grid content with a single Info
' message. ReadCoreAssy, ReadBanchiElio and ReadInnerLeak also overwrite varcodmod and TextBoxQR
' from their first row, so whichever of them runs last with data decides those values. UpdateGraph
' counts rework-fix records in the current shift, and the button handlers set varcodadj before
' calling InsertAdj.
Imports System.Data.SqlClient
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows only the latest core-assembly record for the QR: TOP 1 with ORDER BY id DESC keeps the
    ''' highest id among machines whose ID_Machine contains COREASSY.
    ''' </summary>
    Public Sub ReadCoreAssy()

        ' Both rows and columns are cleared so that Load rebuilds the schema from this query.
        ' Otherwise an Info column left by an earlier fallback would stay in the table next to the
        ' new columns.
        dtca.Rows.Clear()
        dtca.Columns.Clear()

        Using cmd As New SqlClient.SqlCommand("SELECT TOP 1 [QR_Code] ,ID_Machine ,[Cod_Mod] ,[Date_Time],[Value_2],[Value_3],[Value_4],[Value_5] FROM [SOLVOZO].[dbo].[SLS_OBJECTIFICATION] where ID_Machine like '%COREASSY%' and QR_Code = @qr order by id desc", ConnDB)
            ' Convert.ToString turns varqrcode into text, so AddWithValue infers a string
            ' parameter type from it.
            cmd.Parameters.AddWithValue("@qr", Convert.ToString(varqrcode))
            ' ConnDB is one shared connection that is opened and closed around each query, so it
            ' must be closed when this runs; opening an already open SqlConnection throws.
            ConnDB.Open()

            Dim reader As SqlDataReader = cmd.ExecuteReader()
            ' When nothing matches, the table keeps no rows and no columns, and that is what sends
            ' the following block into the Catch.
            If reader.HasRows Then dtca.Load(reader)

            ConnDB.Close()
        End Using

        Try
            ' Rows(0) throws on an empty result, and CInt throws if Cod_Mod is DBNull; both end in
            ' the Catch. Index 2 is Cod_Mod in this SELECT's column order.
            varcodmod = CInt(dtca.Rows(0)(2))
            TextBoxQR.Text = CStr(dtca.Rows(0)(0))

            ' Keeps only the first three characters of ID_Machine for the Linea column, so a value
            ' ABCDEF becomes ABC. ReadInnerLeak gets the same result with LEFT in SQL.
            dtca.Rows(0)(1) = Strings.Left(dtca.Rows(0)(1), 3)

            ' The renames follow the SELECT's column order exactly, so changing the field list
            ' means changing these indices. If fewer than eight columns come back, Columns(7)
            ' throws into the Catch.
            dtca.Columns(0).ColumnName = "QRCode"
            dtca.Columns(1).ColumnName = "Linea"
            dtca.Columns(2).ColumnName = "Modello"
            dtca.Columns(3).ColumnName = "Data Ora"
            dtca.Columns(4).ColumnName = "Lotto Coil Att."
            dtca.Columns(5).ColumnName = "Lotto Coil Prec."
            dtca.Columns(6).ColumnName = "Lotto Tubi Att"
            dtca.Columns(7).ColumnName = "Lotto Tubi Prec."

            ' QR and model are removed only from the grid's view, after they have already been
            ' copied into TextBoxQR and varcodmod.
            dtca.Columns.Remove("QRCode")
            dtca.Columns.Remove("Modello")

            DataGridViewCA.DataSource = dtca
            DataGridViewCA.AutoResizeColumns()
        Catch
            ' Reached with an empty table, where Columns.Add creates the only column and Rows.Add
            ' the only row. The next lines rename that column and fill its cell with the not-found
            ' text followed by the QR.
            dtca.Columns.Add()
            dtca.Rows.Add()
            dtca.Columns(0).ColumnName = "Info"
            dtca.Rows(0)(0) = "Dati Non Trovati per QR:" & varqrcode
            DataGridViewCA.DataSource = dtca
            DataGridViewCA.AutoResizeColumns()
        End Try
    End Sub
    ''' <summary>
    ''' Lists every bench record for the QR from machines whose ID_Machine contains BANCOELIO,
    ''' newest first, with the scrap description joined in.
    ''' </summary>
    Public Sub ReadBanchiElio()

        dthe.Rows.Clear()
        dthe.Columns.Clear()

        ' The join matches a scrap code to its description for the same machine. The OR branch
        ' also joins rows with an empty Scrap_Code to scrap-code rows whose Id is empty, whatever
        ' their machine. Rows whose Scrap_Code contains a comma are filtered out, and rows with no
        ' matching scrap-code row are dropped by the inner join.
        Dim SQL As String =
"Select SLS_OBJECTIFICATION.Id, SLS_OBJECTIFICATION.QR_Code, SLS_OBJECTIFICATION.ID_Machine, SLS_OBJECTIFICATION.Cod_Mod, 
                                SLS_OBJECTIFICATION.Date_Time, SLS_OBJECTIFICATION.Pallet, SLS_OBJECTIFICATION.Scrap_Code, SLS_OBJECTIFICATION_SCRAP_CODE.Description
                                From SLS_OBJECTIFICATION INNER Join
                                SLS_OBJECTIFICATION_SCRAP_CODE On (SLS_OBJECTIFICATION.ID_Machine = SLS_OBJECTIFICATION_SCRAP_CODE.ID_Machine And
                                SLS_OBJECTIFICATION.Scrap_Code = SLS_OBJECTIFICATION_SCRAP_CODE.Id)
						        Or (SLS_OBJECTIFICATION.Scrap_Code = '' AND SLS_OBJECTIFICATION.Scrap_Code = SLS_OBJECTIFICATION_SCRAP_CODE.Id)
                                WHERE(Not (SLS_OBJECTIFICATION.Scrap_Code Like '%,%')) AND SLS_OBJECTIFICATION.ID_Machine LIKE '%BANCOELIO%' AND QR_Code = @qr
                                ORDER BY Date_Time DESC"

        Using cmd As New SqlClient.SqlCommand(SQL, ConnDB)
            cmd.Parameters.AddWithValue("@qr", Convert.ToString(varqrcode))
            ConnDB.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.HasRows Then dthe.Load(reader)

            ConnDB.Close()
        End Using
        Try
            ' Because of ORDER BY Date_Time DESC, Rows(0) is the newest record, so varcodmod and
            ' TextBoxQR come from it. Cod_Mod sits at index 3 here, not 2 as in ReadCoreAssy,
            ' because Id comes first.
            varcodmod = CInt(dthe.Rows(0)(3))
            TextBoxQR.Text = CStr(dthe.Rows(0)(1))

            dthe.Columns(0).ColumnName = "Id"
            dthe.Columns(1).ColumnName = "QR_Code"
            dthe.Columns(2).ColumnName = "Banco"
            dthe.Columns(3).ColumnName = "Modello"
            dthe.Columns(4).ColumnName = "Data Ora"
            dthe.Columns(5).ColumnName = "Pallet"
            dthe.Columns(6).ColumnName = "Scarto"
            dthe.Columns(7).ColumnName = "Descrizione"

            ' Columns are removed by their new names, so these calls must stay in step with the
            ' renames above.
            dthe.Columns.Remove("Id")
            dthe.Columns.Remove("QR_Code")
            dthe.Columns.Remove("Modello")

            DataGridViewHE.DataSource = dthe
            DataGridViewHE.AutoResizeColumns()
        Catch
            dthe.Columns.Add()
            dthe.Rows.Add()
            dthe.Columns(0).ColumnName = "Info"
            dthe.Rows(0)(0) = "Dati Non Trovati per QR:" & varqrcode
            DataGridViewHE.DataSource = dthe
            DataGridViewHE.AutoResizeColumns()
        End Try
    End Sub

    ''' <summary>
    ''' Follows ReadBanchiElio for the RS1INNERLEAK and RS2INNERLEAK machine patterns. It has no
    ''' Pallet column, so only seven columns are renamed.
    ''' </summary>
    Public Sub ReadInnerLeak()

        dtil.Rows.Clear()
        dtil.Columns.Clear()

        ' LEFT(ID_Machine,3) has no alias; the rename by position below gives that column the name
        ' Linea.
        Dim SQL As String =
"Select SLS_OBJECTIFICATION.Id, SLS_OBJECTIFICATION.QR_Code, LEFT(SLS_OBJECTIFICATION.ID_Machine,3), SLS_OBJECTIFICATION.Cod_Mod, 
                                SLS_OBJECTIFICATION.Date_Time, SLS_OBJECTIFICATION.Scrap_Code, SLS_OBJECTIFICATION_SCRAP_CODE.Description
                                From SLS_OBJECTIFICATION INNER Join
                                SLS_OBJECTIFICATION_SCRAP_CODE On (SLS_OBJECTIFICATION.ID_Machine = SLS_OBJECTIFICATION_SCRAP_CODE.ID_Machine And
                                SLS_OBJECTIFICATION.Scrap_Code = SLS_OBJECTIFICATION_SCRAP_CODE.Id)
						        Or (SLS_OBJECTIFICATION.Scrap_Code = '' AND SLS_OBJECTIFICATION.Scrap_Code = SLS_OBJECTIFICATION_SCRAP_CODE.Id)
                                WHERE(Not (SLS_OBJECTIFICATION.Scrap_Code Like '%,%')) AND (SLS_OBJECTIFICATION.ID_Machine LIKE '%RS1INNERLEAK%' OR SLS_OBJECTIFICATION.ID_Machine LIKE '%RS2INNERLEAK%') AND QR_Code = @qr
                                ORDER BY Date_Time DESC"

        Using cmd As New SqlClient.SqlCommand(SQL, ConnDB)
            cmd.Parameters.AddWithValue("@qr", Convert.ToString(varqrcode))
            ConnDB.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.HasRows Then dtil.Load(reader)

            ConnDB.Close()
        End Using
        Try
            ' Cod_Mod is again at index 3, since Id and QR_Code precede it.
            varcodmod = CInt(dtil.Rows(0)(3))
            TextBoxQR.Text = CStr(dtil.Rows(0)(1))

            dtil.Columns(0).ColumnName = "Id"
            dtil.Columns(1).ColumnName = "QR_Code"
            dtil.Columns(2).ColumnName = "Linea"
            dtil.Columns(3).ColumnName = "Modello"
            dtil.Columns(4).ColumnName = "Data Ora"
            dtil.Columns(5).ColumnName = "Scarto"
            dtil.Columns(6).ColumnName = "Descrizione"

            dtil.Columns.Remove("Id")
            dtil.Columns.Remove("QR_Code")
            dtil.Columns.Remove("Modello")

            ' The grid ends up showing Linea, Data Ora, Scarto and Descrizione.
            DataGridViewIL.DataSource = dtil
            DataGridViewIL.AutoResizeColumns()
        Catch
            dtil.Columns.Add()
            dtil.Rows.Add()
            dtil.Columns(0).ColumnName = "Info"
            dtil.Rows(0)(0) = "Dati Non Trovati per QR:" & varqrcode
            DataGridViewIL.DataSource = dtil
            DataGridViewIL.AutoResizeColumns()
        End Try

    End Sub
    ''' <summary>
    ''' Lists rework records for the QR from machines matching RS12REWORKELIO, newest first. Unlike
    ''' the three readers above, it leaves varcodmod and TextBoxQR unchanged.
    ''' </summary>
    Public Sub ReadRWElio()

        dtrh.Rows.Clear()
        dtrh.Columns.Clear()

        ' A plain inner join without the empty-code branch, so only records whose Scrap_Code
        ' exists for the same machine in the scrap-code table appear.
        Dim SQL As String =
              "SELECT        SLS_OBJECTIFICATION.Id, SLS_OBJECTIFICATION.QR_Code, SLS_OBJECTIFICATION.ID_Machine, SLS_OBJECTIFICATION.Cod_Mod, 
                                                         SLS_OBJECTIFICATION.Date_Time, SLS_OBJECTIFICATION.Value_1, SLS_OBJECTIFICATION.Scrap_Code, SLS_OBJECTIFICATION_SCRAP_CODE.Description                        
                                FROM          SLS_OBJECTIFICATION INNER JOIN
                                                         SLS_OBJECTIFICATION_SCRAP_CODE ON SLS_OBJECTIFICATION.ID_Machine = SLS_OBJECTIFICATION_SCRAP_CODE.ID_Machine AND 
                                                         SLS_OBJECTIFICATION.Scrap_Code = SLS_OBJECTIFICATION_SCRAP_CODE.Id
                                WHERE         SOLVOZO.DBO.SLS_OBJECTIFICATION.ID_Machine like '%RS12REWORKELIO%' AND SOLVOZO.DBO.SLS_OBJECTIFICATION.QR_Code = @qr
                                ORDER BY      SOLVOZO.DBO.SLS_OBJECTIFICATION.Date_Time DESC"

        Using cmd As New SqlClient.SqlCommand(SQL, ConnDB)
            cmd.Parameters.AddWithValue("@qr", Convert.ToString(varqrcode))
            ConnDB.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.HasRows Then dtrh.Load(reader)

            ConnDB.Close()
        End Using

        ' With no rows the table also has no columns, so the first rename throws and the Catch
        ' shows the message; here Columns(0) detects the empty case instead of Rows(0).
        Try

            dtrh.Columns(0).ColumnName = "Id"
            dtrh.Columns(1).ColumnName = "QR_Code"
            dtrh.Columns(2).ColumnName = "Stazione"
            dtrh.Columns(3).ColumnName = "Modello"
            dtrh.Columns(4).ColumnName = "Data Ora"
            ' Value_1 is shown as the operator column.
            dtrh.Columns(5).ColumnName = "Operatore"
            dtrh.Columns(6).ColumnName = "Scarto"
            dtrh.Columns(7).ColumnName = "Descrizione"


            ' Only Data Ora, Operatore, Scarto and Descrizione remain visible in the grid.
            dtrh.Columns.Remove("Id")
            dtrh.Columns.Remove("QR_Code")
            dtrh.Columns.Remove("Stazione")
            dtrh.Columns.Remove("Modello")

            DataGridViewRH.DataSource = dtrh
            DataGridViewRH.AutoResizeColumns()
        Catch
            dtrh.Columns.Add()
            dtrh.Rows.Add()
            dtrh.Columns(0).ColumnName = "Info"
            dtrh.Rows(0)(0) = "Dati Non Trovati per QR:" & varqrcode
            DataGridViewRH.DataSource = dtrh
            DataGridViewRH.AutoResizeColumns()
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as ReadRWElio for the RS12REWORKINNERLEAK pattern, filling dtri and
    ''' DataGridViewRI.
    ''' </summary>
    Public Sub ReadRWInnerLeak()

        dtri.Rows.Clear()
        dtri.Columns.Clear()

        Dim SQL As String =
              "SELECT        SLS_OBJECTIFICATION.Id, SLS_OBJECTIFICATION.QR_Code, SLS_OBJECTIFICATION.ID_Machine, SLS_OBJECTIFICATION.Cod_Mod, 
                                                         SLS_OBJECTIFICATION.Date_Time, SLS_OBJECTIFICATION.Value_1, SLS_OBJECTIFICATION.Scrap_Code, SLS_OBJECTIFICATION_SCRAP_CODE.Description                        
                                FROM          SLS_OBJECTIFICATION INNER JOIN
                                                         SLS_OBJECTIFICATION_SCRAP_CODE ON SLS_OBJECTIFICATION.ID_Machine = SLS_OBJECTIFICATION_SCRAP_CODE.ID_Machine AND 
                                                         SLS_OBJECTIFICATION.Scrap_Code = SLS_OBJECTIFICATION_SCRAP_CODE.Id
                                WHERE         SOLVOZO.DBO.SLS_OBJECTIFICATION.ID_Machine like '%RS12REWORKINNERLEAK%' AND SOLVOZO.DBO.SLS_OBJECTIFICATION.QR_Code = @qr
                                ORDER BY      SOLVOZO.DBO.SLS_OBJECTIFICATION.Date_Time DESC"

        Using cmd As New SqlClient.SqlCommand(SQL, ConnDB)
            cmd.Parameters.AddWithValue("@qr", Convert.ToString(varqrcode))
            ConnDB.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.HasRows Then dtri.Load(reader)

            ConnDB.Close()
        End Using

        Try

            dtri.Columns(0).ColumnName = "Id"
            dtri.Columns(1).ColumnName = "QR_Code"
            dtri.Columns(2).ColumnName = "Stazione"
            dtri.Columns(3).ColumnName = "Modello"
            dtri.Columns(4).ColumnName = "Data Ora"
            dtri.Columns(5).ColumnName = "Operatore"
            dtri.Columns(6).ColumnName = "Scarto"
            dtri.Columns(7).ColumnName = "Descrizione"


            dtri.Columns.Remove("Id")
            dtri.Columns.Remove("QR_Code")
            dtri.Columns.Remove("Stazione")
            dtri.Columns.Remove("Modello")

            DataGridViewRI.DataSource = dtri
            DataGridViewRI.AutoResizeColumns()
        Catch
            dtri.Columns.Add()
            dtri.Rows.Add()
            dtri.Columns(0).ColumnName = "Info"
            dtri.Rows(0)(0) = "Dati Non Trovati per QR:" & varqrcode
            DataGridViewRI.DataSource = dtri
            DataGridViewRI.AutoResizeColumns()
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as ReadRWElio for the RS12REWORKFIX pattern, filling dtrf and DataGridViewRF.
    ''' UpdateGraph counts records from the same machine pattern for the whole shift.
    ''' </summary>
    Public Sub ReadRWFix()

        dtrf.Rows.Clear()
        dtrf.Columns.Clear()

        Dim SQL As String =
              "SELECT        SLS_OBJECTIFICATION.Id, SLS_OBJECTIFICATION.QR_Code, SLS_OBJECTIFICATION.ID_Machine, SLS_OBJECTIFICATION.Cod_Mod, 
                                                         SLS_OBJECTIFICATION.Date_Time, SLS_OBJECTIFICATION.Value_1, SLS_OBJECTIFICATION.Scrap_Code, SLS_OBJECTIFICATION_SCRAP_CODE.Description                        
                                FROM          SLS_OBJECTIFICATION INNER JOIN
                                                         SLS_OBJECTIFICATION_SCRAP_CODE ON SLS_OBJECTIFICATION.ID_Machine = SLS_OBJECTIFICATION_SCRAP_CODE.ID_Machine AND 
                                                         SLS_OBJECTIFICATION.Scrap_Code = SLS_OBJECTIFICATION_SCRAP_CODE.Id
                                WHERE         SOLVOZO.DBO.SLS_OBJECTIFICATION.ID_Machine like '%RS12REWORKFIX%' AND SOLVOZO.DBO.SLS_OBJECTIFICATION.QR_Code = @qr
                                ORDER BY      SOLVOZO.DBO.SLS_OBJECTIFICATION.Date_Time DESC"

        Using cmd As New SqlClient.SqlCommand(SQL, ConnDB)
            cmd.Parameters.AddWithValue("@qr", Convert.ToString(varqrcode))
            ConnDB.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.HasRows Then dtrf.Load(reader)

            ConnDB.Close()
        End Using

        Try

            dtrf.Columns(0).ColumnName = "Id"
            dtrf.Columns(1).ColumnName = "QR_Code"
            dtrf.Columns(2).ColumnName = "Stazione"
            dtrf.Columns(3).ColumnName = "Modello"
            dtrf.Columns(4).ColumnName = "Data Ora"
            dtrf.Columns(5).ColumnName = "Operatore"
            dtrf.Columns(6).ColumnName = "Scarto"
            dtrf.Columns(7).ColumnName = "Descrizione"


            dtrf.Columns.Remove("Id")
            dtrf.Columns.Remove("QR_Code")
            dtrf.Columns.Remove("Stazione")
            dtrf.Columns.Remove("Modello")

            DataGridViewRF.DataSource = dtrf
            DataGridViewRF.AutoResizeColumns()
        Catch
            dtrf.Columns.Add()
            dtrf.Rows.Add()
            dtrf.Columns(0).ColumnName = "Info"
            dtrf.Rows(0)(0) = "Dati Non Trovati per QR:" & varqrcode
            DataGridViewRF.DataSource = dtrf
            DataGridViewRF.AutoResizeColumns()
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the OK and KO chart series with one point pair per model for the current shift's
    ''' rework-fix records, and recomputes the contfixed and contscrap totals.
    ''' </summary>
    Public Sub UpdateGraph()

        Dim ParDataStart As Date
        Dim ParDataEnd As Date
        ' Picks the shift window from the current hour: 6 to 14, 14 to 22, or the night shift from
        ' 22 to 6.
        If Hour(Now) >= 6 And Hour(Now) < 14 Then
            ParDataStart = New Date(Year(Now), Month(Now), Microsoft.VisualBasic.DateAndTime.Day(Now), 6, 0, 0)
            ParDataEnd = New Date(Year(Now), Month(Now), Microsoft.VisualBasic.DateAndTime.Day(Now), 14, 0, 0)
        ElseIf Hour(Now) >= 14 And Hour(Now) < 22 Then
            ParDataStart = New Date(Year(Now), Month(Now), Microsoft.VisualBasic.DateAndTime.Day(Now), 14, 0, 0)
            ParDataEnd = New Date(Year(Now), Month(Now), Microsoft.VisualBasic.DateAndTime.Day(Now), 22, 0, 0)

        ElseIf Hour(Now) >= 22 Or Hour(Now) < 6 Then
            ' The night shift crosses midnight. At 23:00 the window runs from 22:00 to
            ' 23:59:59.999 today. At 03:00 it runs from 22:00 of the previous day, via
            ' AddDays(-1), to 06:00 today, and AddDays also handles month and year changes.
            If Hour(Now) >= 22 Then
                ParDataStart = New Date(Year(Now), Month(Now), Microsoft.VisualBasic.DateAndTime.Day(Now), 22, 0, 0)
                ParDataEnd = New Date(Year(Now), Month(Now), Microsoft.VisualBasic.DateAndTime.Day(Now), 23, 59, 59, 999)
            Else
                ParDataStart = New Date(Year(Now), Month(Now), Microsoft.VisualBasic.DateAndTime.Day(Now), 22, 0, 0)
                ParDataStart = ParDataStart.AddDays(-1)
                ParDataEnd = New Date(Year(Now), Month(Now), Microsoft.VisualBasic.DateAndTime.Day(Now), 6, 0, 0)
            End If
        End If
        ' The points are cleared and the totals reset so that each call redraws from scratch
        ' instead of adding to the previous refresh.
        ChartActShift.Series("OK").Points.Clear()
        ChartActShift.Series("KO").Points.Clear()
        contfixed = 0
        contscrap = 0
        ' ORDER BY Cod_Mod keeps each model's records next to each other, and the grouping loop
        ' below depends on that. With SELECT *, the loop takes ordinal 3 as the model code and
        ' ordinal 6 as the scrap code from the table's own column order.
        Dim SQL As String = "SELECT * FROM SOLVOZO.DBO.SLS_OBJECTIFICATION
                    WHERE ID_Machine LIKE '%RS12REWORKFIX%' AND Date_Time >= @start AND Date_Time <= @end
                    ORDER BY Cod_Mod asc"
        Using cmd As New SqlClient.SqlCommand(SQL, ConnDB)
            ' Both bounds are inclusive (>= and <=), so a record stamped exactly 14:00:00 matches
            ' both the morning and the afternoon window.
            cmd.Parameters.AddWithValue("@start", ParDataStart)
            cmd.Parameters.AddWithValue("@end", ParDataEnd)
            ConnDB.Open()
            Try
                Dim reader As SqlDataReader = cmd.ExecuteReader()

                Dim oldcod As Integer
                Dim contfixedcod As Integer
                Dim contscrapcod As Integer

                Dim iii As Integer
                ' And does not short-circuit, so Read runs even when HasRows is false. On an empty
                ' result nothing is plotted and both totals stay zero. Otherwise Read consumes the
                ' first row, which starts the first group.
                If reader.HasRows And reader.Read Then
                    oldcod = reader.GetInt32(3)
                    ' Scrap codes above 20 count as KO and those of 20 or less as OK. CInt throws
                    ' on an empty or non-numeric code.
                    If CInt(reader.GetString(6)) > 20 Then
                        contscrapcod = 1
                    Else
                        contfixedcod = 1
                    End If

                    ' Control-break over the sorted rows: a row of the same model increments a
                    ' counter, and a new model flushes the finished group before starting a new
                    ' one. Example: rows (model 5, code 3), (5, 25), (7, 4) give model 5 OK 1 and
                    ' KO 1, and model 7 OK 1 and KO 0, with contfixed 2 and contscrap 1.
                    While reader.Read
                        If reader.GetInt32(3) = oldcod Then
                            If CInt(reader.GetString(6)) > 20 Then
                                contscrapcod += 1
                            Else
                                contfixedcod += 1
                            End If
                        Else

                            iii = 0
                            ' Linear search for the model's row in dtmodel, matching column 0
                            ' against the code and using column 2 as the X label. A code missing
                            ' from dtmodel runs past the last row and throws, leaving the method
                            ' after the Finally.
                            While dtmodel.Rows(iii)(0) <> oldcod
                                iii += 1
                            End While

                            ChartActShift.Series("OK").Points.AddXY(dtmodel.Rows(iii)(2), contfixedcod)
                            ChartActShift.Series("KO").Points.AddXY(dtmodel.Rows(iii)(2), contscrapcod)

                            ' Group counts are added to the class-level totals before the reset,
                            ' so after the call contfixed and contscrap hold the counts for the
                            ' whole shift.
                            contscrap += contscrapcod
                            contfixed += contfixedcod
                            oldcod = reader.GetInt32(3)
                            contscrapcod = 0
                            contfixedcod = 0

                            ' The row that triggered the flush belongs to the new model and is
                            ' counted here; without this step it would be lost.
                            If CInt(reader.GetString(6)) > 20 Then
                                contscrapcod = 1

                            Else
                                contfixedcod = 1
                            End If
                        End If
                    End While

                    ' The last group has no following row to trigger its flush, so it is written
                    ' to the chart after the loop.
                    iii = 0
                    While dtmodel.Rows(iii)(0) <> oldcod
                        iii += 1
                    End While

                    ChartActShift.Series("OK").Points.AddXY(dtmodel.Rows(iii)(2), contfixedcod)
                    ChartActShift.Series("KO").Points.AddXY(dtmodel.Rows(iii)(2), contscrapcod)

                    contscrap += contscrapcod
                    contfixed += contfixedcod
                End If

            Finally
                ' Closed even when a row's model or code throws, so the next Open still works.
                ConnDB.Close()
            End Try
        End Using
    End Sub
#Region "Buttons"
    ''' <summary>
    ''' Each FIX button stores its own number, 1 to 20, in the shared field varcodadj just before
    ''' calling InsertAdj, which takes no arguments.
    ''' </summary>
    Private Sub ButtonFIX1_Click(sender As Object, e As EventArgs) Handles ButtonFIX1.Click
        varcodadj = 1
        InsertAdj()
    End Sub
    Private Sub ButtonFIX2_Click(sender As Object, e As EventArgs) Handles ButtonFIX2.Click
        varcodadj = 2
        InsertAdj()
    End Sub
    Private Sub ButtonFIX3_Click(sender As Object, e As EventArgs) Handles ButtonFIX3.Click
        varcodadj = 3
        InsertAdj()
    End Sub
    Private Sub ButtonFIX4_Click(sender As Object, e As EventArgs) Handles ButtonFIX4.Click
        varcodadj = 4
        InsertAdj()
    End Sub
    Private Sub ButtonFIX5_Click(sender As Object, e As EventArgs) Handles ButtonFIX5.Click
        varcodadj = 5
        InsertAdj()
    End Sub
    Private Sub ButtonFIX6_Click(sender As Object, e As EventArgs) Handles ButtonFIX6.Click
        varcodadj = 6
        InsertAdj()
    End Sub
    Private Sub ButtonFIX7_Click(sender As Object, e As EventArgs) Handles ButtonFIX7.Click
        varcodadj = 7
        InsertAdj()
    End Sub
    Private Sub ButtonFIX8_Click(sender As Object, e As EventArgs) Handles ButtonFIX8.Click
        varcodadj = 8
        InsertAdj()
    End Sub
    Private Sub ButtonFIX9_Click(sender As Object, e As EventArgs) Handles ButtonFIX9.Click
        varcodadj = 9
        InsertAdj()
    End Sub
    Private Sub ButtonFIX10_Click(sender As Object, e As EventArgs) Handles ButtonFIX10.Click
        varcodadj = 10
        InsertAdj()
    End Sub
    Private Sub ButtonFIX11_Click(sender As Object, e As EventArgs) Handles ButtonFIX11.Click
        varcodadj = 11
        InsertAdj()
    End Sub
    Private Sub ButtonFIX12_Click(sender As Object, e As EventArgs) Handles ButtonFIX12.Click
        varcodadj = 12
        InsertAdj()
    End Sub
    Private Sub ButtonFIX13_Click(sender As Object, e As EventArgs) Handles ButtonFIX13.Click
        varcodadj = 13
        InsertAdj()
    End Sub
    Private Sub ButtonFIX14_Click(sender As Object, e As EventArgs) Handles ButtonFIX14.Click
        varcodadj = 14
        InsertAdj()
    End Sub
    Private Sub ButtonFIX15_Click(sender As Object, e As EventArgs) Handles ButtonFIX15.Click
        varcodadj = 15
        InsertAdj()
    End Sub
    Private Sub ButtonFIX16_Click(sender As Object, e As EventArgs) Handles ButtonFIX16.Click
        varcodadj = 16
        InsertAdj()
    End Sub
    Private Sub ButtonFIX17_Click(sender As Object, e As EventArgs) Handles ButtonFIX17.Click
        varcodadj = 17
        InsertAdj()
    End Sub
    Private Sub ButtonFIX18_Click(sender As Object, e As EventArgs) Handles ButtonFIX18.Click
        varcodadj = 18
        InsertAdj()
    End Sub
    Private Sub ButtonFIX19_Click(sender As Object, e As EventArgs) Handles ButtonFIX19.Click
        varcodadj = 19
        InsertAdj()
    End Sub
    Private Sub ButtonFIX20_Click(sender As Object, e As EventArgs) Handles ButtonFIX20.Click
        varcodadj = 20
        InsertAdj()
    End Sub


    ''' <summary>
    ''' SCRAP buttons continue the numbering from 21, so SCRAP n sets 20 + n (SCRAP3 sets 23). All
    ''' these values exceed 20, the threshold UpdateGraph uses to count a scrap code as KO.
    ''' </summary>
    Private Sub ButtonSCRAP1_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP1.Click
        varcodadj = 21
        InsertAdj()
    End Sub
    Private Sub ButtonSCRAP2_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP2.Click
        varcodadj = 22
        InsertAdj()
    End Sub
    Private Sub ButtonSCRAP3_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP3.Click
        varcodadj = 23
        InsertAdj()
    End Sub
    Private Sub ButtonSCRAP4_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP4.Click
        varcodadj = 24
        InsertAdj()
    End Sub
    Private Sub ButtonSCRAP5_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP5.Click
        varcodadj = 25
        InsertAdj()
    End Sub
    Private Sub ButtonSCRAP6_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP6.Click
        varcodadj = 26
        InsertAdj()
    End Sub
    Private Sub ButtonSCRAP7_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP7.Click
        varcodadj = 27
        InsertAdj()
    End Sub
    Private Sub ButtonSCRAP8_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP8.Click
        varcodadj = 28
        InsertAdj()
    End Sub
    Private Sub ButtonSCRAP9_Click(sender As Object, e As EventArgs) Handles ButtonSCRAP9.Click
        varcodadj = 29
        InsertAdj()
    End Sub
#End Region

End Class
