' Main window that holds a SQL Server connection, access to the application's configuration, a set
' of DataTables, and the grids, buttons, timer, chart and serial port declared for them. The form
' refuses every close request through its Closing handler. The only way out is the confirmed menu
' exit, which detaches that handler before asking the application to exit.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Configuration

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '********************************************** Variables ******************************************************
    '=================== Setting Object Database ===================
    Dim AppSettings = System.Configuration.ConfigurationManager.AppSettings
    ''' <summary>
    ''' Opening with ConfigurationUserLevel.None targets the executable's own config file rather
    ''' than a per-user file; it is read when the form is constructed.
    ''' </summary>
    Private config As System.Configuration.Configuration =
    System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
    '=================== Setting Object Database ===================
    Dim varoperator, varcodadj, varqrcode, varcodmod As Object
    Dim contscrap, contfixed As Object
    Dim spDrLine As String = ""
    Dim spBuffer As String = ""
    ''' <summary>
    ''' Field initializers run when the form is constructed, so the connection string is looked up
    ''' at that point. If the named entry is absent, ConnectionStrings returns Nothing, reading
    ''' ConnectionString throws, and the form cannot be created. The connection is only built here,
    ''' not opened.
    ''' </summary>
    Dim ConnDB As New SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("ReworkFix.My.MySettings.DBConnectionString").ConnectionString)

    ''' <summary>
    ''' These DataTables are created empty with the form and kept for the form's whole lifetime.
    ''' </summary>
    Dim dtca As New DataTable
    Dim dthe As New DataTable
    Dim dtil As New DataTable
    Dim dtrh As New DataTable
    Dim dtri As New DataTable
    Dim dtrf As New DataTable
    Dim dtmodel As New DataTable

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChiudiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents TextBoxDataEnty As TextBox
    Friend WithEvents TextBoxOpr As TextBox
    Friend WithEvents LabelGDE As Label
    Friend WithEvents LabelOPR As Label
    Friend WithEvents ButtonLogOut As Button
    Friend WithEvents ButtonFIX1 As Button
    Friend WithEvents GroupBoxProcess As GroupBox
    Friend WithEvents LabelIL As Label
    Friend WithEvents LabelHE As Label
    Friend WithEvents LabelCA As Label
    Friend WithEvents DataGridViewCA As DataGridView
    Friend WithEvents GroupBoxAnalisysFix As GroupBox
    Friend WithEvents LabelRF As Label
    Friend WithEvents LabelRI As Label
    Friend WithEvents LabelRH As Label
    Friend WithEvents TextBoxMod As TextBox
    Friend WithEvents TextBoxQR As TextBox
    Friend WithEvents DataGridViewHE As DataGridView
    Friend WithEvents DataGridViewIL As DataGridView
    Friend WithEvents DataGridViewRH As DataGridView
    Friend WithEvents DataGridViewRI As DataGridView
    Friend WithEvents DataGridViewRF As DataGridView
    Friend WithEvents LabelQRC As Label
    Friend WithEvents LabelMOD As Label
    Friend WithEvents GroupBoxADJ As GroupBox
    Friend WithEvents ButtonFIX20 As Button
    Friend WithEvents ButtonFIX19 As Button
    Friend WithEvents ButtonFIX18 As Button
    Friend WithEvents ButtonFIX17 As Button
    Friend WithEvents ButtonFIX16 As Button
    Friend WithEvents ButtonFIX15 As Button
    Friend WithEvents ButtonFIX14 As Button
    Friend WithEvents ButtonFIX13 As Button
    Friend WithEvents ButtonFIX12 As Button
    Friend WithEvents ButtonFIX11 As Button
    Friend WithEvents ButtonFIX10 As Button
    Friend WithEvents ButtonFIX9 As Button
    Friend WithEvents ButtonFIX8 As Button
    Friend WithEvents ButtonFIX7 As Button
    Friend WithEvents ButtonFIX6 As Button
    Friend WithEvents ButtonFIX5 As Button
    Friend WithEvents ButtonFIX4 As Button
    Friend WithEvents ButtonFIX3 As Button
    Friend WithEvents ButtonFIX2 As Button
    Friend WithEvents ButtonRFN As Button
    Friend WithEvents ListBoxMOD As ListBox
    Friend WithEvents GroupBoxMOD As GroupBox
    Friend WithEvents ButtonSMD As Button
    Friend WithEvents TextBoxSelMod As TextBox
    Friend WithEvents ButtonARF As Button
    Friend WithEvents TimerStShift As System.Windows.Forms.Timer
    Friend WithEvents ChartActShift As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TextBoxCAdj As TextBox
    Friend WithEvents SerialPortGryphon As System.IO.Ports.SerialPort

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Cancels every close attempt, including the title-bar button and Alt+F4, so the window cannot
    ''' be dismissed while this handler is attached.
    ''' </summary>
    Private Sub form1_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
    End Sub

    Private Sub ChiudiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChiudiToolStripMenuItem.Click

        ' With YesNoCancel, only Yes leads to exit; both No and Cancel leave the application
        ' running unchanged.
        Dim result As MsgBoxResult = MsgBox("Sei Sicuro Di Volere Chiudere L'Applicazione?", MsgBoxStyle.YesNoCancel, "Chiusura Applicazione")
        If result = vbYes Then
            ' The handler must be removed first. Application.Exit raises the closing events on
            ' open forms and abandons the exit if any of them cancels, so with form1_Closing still
            ' attached the exit would be refused.
            RemoveHandler Closing, AddressOf form1_Closing
            Application.Exit()
        End If
    End Sub

End Class
