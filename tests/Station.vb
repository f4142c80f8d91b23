Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' Starts the SQL Server stand-in on a fresh store for the whole run, on the port of the tests'
''' connection string (the build points it away from the station's own).
''' </summary>
<SetUpFixture>
Public Class StandIn
    Private Shared server As Process
    Private Shared store As String

    <OneTimeSetUp>
    Public Sub Start()
        store = IO.Path.Combine(IO.Path.GetTempPath(), "reworkfix-tests-" & Guid.NewGuid().ToString("N") & ".db")
        Dim port = New SqlConnectionStringBuilder(ConnectionString).DataSource.Split(","c)(1)
        Dim exe = IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "SqlServer.exe")
        server = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" {port} ""{store}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        server.StandardOutput.ReadLine()
    End Sub

    <OneTimeTearDown>
    Public Sub [Stop]()
        server.Kill()
        server.WaitForExit()
        IO.File.Delete(store)
    End Sub

    Private Shared ReadOnly Property ConnectionString As String
        Get
            Return ConfigurationManager.ConnectionStrings("ReworkFix.My.MySettings.DBConnectionString").ConnectionString
        End Get
    End Property

    ''' <summary>Runs one statement on the store with @p0, @p1, ... and returns what it selects.</summary>
    Public Shared Function Query(sql As String, ParamArray values() As Object) As DataTable
        Using conn As New SqlConnection(ConnectionString), cmd As New SqlCommand(sql, conn)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            conn.Open()
            Dim table As New DataTable
            Using reader = cmd.ExecuteReader()
                If reader.FieldCount > 0 Then table.Load(reader)
            End Using
            Return table
        End Using
    End Function

    ''' <summary>One test or rework record of a part, as the lines' machines write it.</summary>
    Public Shared Sub Record(qr As String, machine As String, model As Integer, time As Date, scrap As String, Optional operatorName As String = "")
        Query("INSERT INTO SLS_OBJECTIFICATION (QR_Code, ID_Machine, Cod_Mod, Date_Time, Scrap_Code, Value_1) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", qr, machine, model, time, scrap, operatorName)
    End Sub
End Class

''' <summary>
''' Each test gets a new station window, shown as the program shows it, and works it as an
''' operator does. Every message box it opens is read into Messages and answered with Answer.
''' </summary>
Public MustInherit Class StationTest
    Protected Station As ReworkFix.Form1
    Protected ReadOnly Messages As New List(Of String)
    Protected Answer As DialogResult = DialogResult.OK

    <SetUp>
    Public Sub Open()
        Station = New ReworkFix.Form1()
        Run(AddressOf Station.Show)
    End Sub

    <TearDown>
    Public Sub Close()
        Station.Dispose()
    End Sub

    Protected Sub Run(action As Action)
        Messages.Clear()
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal).ToList()
                                           Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                           box.DialogResult = Answer
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
    End Sub

    ''' <summary>A control or component of the window, by the name the form declares it with.</summary>
    Protected Function Part(Of T)(name As String) As T
        Return CType(GetType(ReworkFix.Form1).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Station), T)
    End Function

    Protected Function Text(name As String) As String
        Return Part(Of Control)(name).Text
    End Function

    ''' <summary>Types into the data-entry box, then presses Enter there.</summary>
    Protected Sub Scan(code As String)
        Dim box = Part(Of TextBox)("TextBoxDataEnty")
        box.Text = code
        Run(Sub() Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter)))
    End Sub

    ''' <summary>Hands a line to the station as the serial scanner's reader does, terminator included.</summary>
    Protected Sub ScanWithGryphon(line As String)
        GetType(ReworkFix.Form1).GetField("spBuffer", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Station, line)
        Run(Sub() GetType(ReworkFix.Form1).GetMethod("DoProcess", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Station, Nothing))
    End Sub

    ''' <summary>Raises an event of a control or component through its protected On... method.</summary>
    Protected Shared Sub Raise(target As Object, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>The last F-code as saved in the settings file, which a restart reads.</summary>
    Protected Shared Function SavedRfnCount() As String
        Return ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings.Settings("RFNCOUNT").Value
    End Function

    Protected Sub Click(name As String)
        Run(AddressOf Part(Of Button)(name).PerformClick)
    End Sub

    Protected Function Grid(name As String) As DataTable
        Return CType(Part(Of DataGridView)("DataGridView" & name).DataSource, DataTable)
    End Function

    ''' <summary>A chart series as "model=count" pairs in the order the chart holds them.</summary>
    Protected Function Bars(series As String) As String
        Return String.Join(" ", Part(Of DataVisualization.Charting.Chart)("ChartActShift").Series(series).Points.Select(Function(p) p.AxisLabel & "=" & p.YValues(0)))
    End Function

    Protected Function Verdicts(qr As String) As DataTable
        Return StandIn.Query("SELECT Cod_Mod, Scrap_Code, Value_1 FROM SLS_OBJECTIFICATION WHERE ID_Machine = 'RS12REWORKFIX' AND QR_Code = @p0", qr)
    End Function
End Class
