Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ButtonSCRAP20 As Button
    Friend WithEvents ButtonSCRAP19 As Button
    Friend WithEvents ButtonSCRAP18 As Button
    Friend WithEvents ButtonSCRAP17 As Button
    Friend WithEvents ButtonSCRAP16 As Button
    Friend WithEvents ButtonSCRAP15 As Button
    Friend WithEvents ButtonSCRAP14 As Button
    Friend WithEvents ButtonSCRAP13 As Button
    Friend WithEvents ButtonSCRAP12 As Button
    Friend WithEvents ButtonSCRAP11 As Button
    Friend WithEvents ButtonSCRAP10 As Button
    Friend WithEvents ButtonSCRAP9 As Button
    Friend WithEvents ButtonSCRAP8 As Button
    Friend WithEvents ButtonSCRAP7 As Button
    Friend WithEvents ButtonSCRAP6 As Button
    Friend WithEvents ButtonSCRAP5 As Button
    Friend WithEvents ButtonSCRAP4 As Button
    Friend WithEvents ButtonSCRAP3 As Button
    Friend WithEvents ButtonSCRAP2 As Button
    Friend WithEvents ButtonSCRAP1 As Button
    Friend WithEvents ButtonADJ_FIX As Button
    Friend WithEvents ButtonADJ_SCRAP As Button

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChiudiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelOPR = New System.Windows.Forms.Label()
        Me.LabelGDE = New System.Windows.Forms.Label()
        Me.LabelQRC = New System.Windows.Forms.Label()
        Me.LabelMOD = New System.Windows.Forms.Label()
        Me.TextBoxOpr = New System.Windows.Forms.TextBox()
        Me.TextBoxDataEnty = New System.Windows.Forms.TextBox()
        Me.TextBoxQR = New System.Windows.Forms.TextBox()
        Me.TextBoxMod = New System.Windows.Forms.TextBox()
        Me.TextBoxCAdj = New System.Windows.Forms.TextBox()
        Me.ButtonLogOut = New System.Windows.Forms.Button()
        Me.ButtonRFN = New System.Windows.Forms.Button()
        Me.GroupBoxProcess = New System.Windows.Forms.GroupBox()
        Me.LabelCA = New System.Windows.Forms.Label()
        Me.DataGridViewCA = New System.Windows.Forms.DataGridView()
        Me.LabelHE = New System.Windows.Forms.Label()
        Me.DataGridViewHE = New System.Windows.Forms.DataGridView()
        Me.LabelIL = New System.Windows.Forms.Label()
        Me.DataGridViewIL = New System.Windows.Forms.DataGridView()
        Me.GroupBoxAnalisysFix = New System.Windows.Forms.GroupBox()
        Me.LabelRH = New System.Windows.Forms.Label()
        Me.DataGridViewRH = New System.Windows.Forms.DataGridView()
        Me.LabelRI = New System.Windows.Forms.Label()
        Me.DataGridViewRI = New System.Windows.Forms.DataGridView()
        Me.LabelRF = New System.Windows.Forms.Label()
        Me.DataGridViewRF = New System.Windows.Forms.DataGridView()
        Me.GroupBoxADJ = New System.Windows.Forms.GroupBox()
        Me.ButtonFIX1 = New System.Windows.Forms.Button()
        Me.ButtonFIX2 = New System.Windows.Forms.Button()
        Me.ButtonFIX3 = New System.Windows.Forms.Button()
        Me.ButtonFIX4 = New System.Windows.Forms.Button()
        Me.ButtonFIX5 = New System.Windows.Forms.Button()
        Me.ButtonFIX6 = New System.Windows.Forms.Button()
        Me.ButtonFIX7 = New System.Windows.Forms.Button()
        Me.ButtonFIX8 = New System.Windows.Forms.Button()
        Me.ButtonFIX9 = New System.Windows.Forms.Button()
        Me.ButtonFIX10 = New System.Windows.Forms.Button()
        Me.ButtonFIX11 = New System.Windows.Forms.Button()
        Me.ButtonFIX12 = New System.Windows.Forms.Button()
        Me.ButtonFIX13 = New System.Windows.Forms.Button()
        Me.ButtonFIX14 = New System.Windows.Forms.Button()
        Me.ButtonFIX15 = New System.Windows.Forms.Button()
        Me.ButtonFIX16 = New System.Windows.Forms.Button()
        Me.ButtonFIX17 = New System.Windows.Forms.Button()
        Me.ButtonFIX18 = New System.Windows.Forms.Button()
        Me.ButtonFIX19 = New System.Windows.Forms.Button()
        Me.ButtonFIX20 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP1 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP2 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP3 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP4 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP5 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP6 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP7 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP8 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP9 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP10 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP11 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP12 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP13 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP14 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP15 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP16 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP17 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP18 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP19 = New System.Windows.Forms.Button()
        Me.ButtonSCRAP20 = New System.Windows.Forms.Button()
        Me.ButtonADJ_FIX = New System.Windows.Forms.Button()
        Me.ButtonADJ_SCRAP = New System.Windows.Forms.Button()
        Me.GroupBoxMOD = New System.Windows.Forms.GroupBox()
        Me.ListBoxMOD = New System.Windows.Forms.ListBox()
        Me.TextBoxSelMod = New System.Windows.Forms.TextBox()
        Me.ButtonSMD = New System.Windows.Forms.Button()
        Me.ButtonARF = New System.Windows.Forms.Button()
        Me.ChartActShift = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TimerStShift = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPortGryphon = New System.IO.Ports.SerialPort(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBoxProcess.SuspendLayout()
        Me.GroupBoxAnalisysFix.SuspendLayout()
        Me.GroupBoxADJ.SuspendLayout()
        Me.GroupBoxMOD.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1264, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChiudiToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ChiudiToolStripMenuItem
        '
        Me.ChiudiToolStripMenuItem.Name = "ChiudiToolStripMenuItem"
        Me.ChiudiToolStripMenuItem.Text = "Chiudi"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 30)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 90)
        Me.PictureBox1.TabIndex = 1
        '
        'LabelOPR
        '
        Me.LabelOPR.Location = New System.Drawing.Point(170, 34)
        Me.LabelOPR.Name = "LabelOPR"
        Me.LabelOPR.Size = New System.Drawing.Size(100, 20)
        Me.LabelOPR.TabIndex = 2
        Me.LabelOPR.Text = "Operatore"
        '
        'TextBoxOpr
        '
        Me.TextBoxOpr.Location = New System.Drawing.Point(275, 30)
        Me.TextBoxOpr.Name = "TextBoxOpr"
        Me.TextBoxOpr.Size = New System.Drawing.Size(300, 26)
        Me.TextBoxOpr.TabIndex = 3
        Me.TextBoxOpr.ReadOnly = True
        '
        'LabelGDE
        '
        Me.LabelGDE.Location = New System.Drawing.Point(170, 66)
        Me.LabelGDE.Name = "LabelGDE"
        Me.LabelGDE.Size = New System.Drawing.Size(100, 20)
        Me.LabelGDE.TabIndex = 4
        Me.LabelGDE.Text = "Lettura Barcode"
        '
        'TextBoxDataEnty
        '
        Me.TextBoxDataEnty.Location = New System.Drawing.Point(275, 62)
        Me.TextBoxDataEnty.Name = "TextBoxDataEnty"
        Me.TextBoxDataEnty.Size = New System.Drawing.Size(300, 26)
        Me.TextBoxDataEnty.TabIndex = 5
        '
        'LabelQRC
        '
        Me.LabelQRC.Location = New System.Drawing.Point(170, 98)
        Me.LabelQRC.Name = "LabelQRC"
        Me.LabelQRC.Size = New System.Drawing.Size(100, 20)
        Me.LabelQRC.TabIndex = 6
        Me.LabelQRC.Text = "Codice QR"
        '
        'TextBoxQR
        '
        Me.TextBoxQR.Location = New System.Drawing.Point(275, 94)
        Me.TextBoxQR.Name = "TextBoxQR"
        Me.TextBoxQR.Size = New System.Drawing.Size(300, 26)
        Me.TextBoxQR.TabIndex = 7
        Me.TextBoxQR.ReadOnly = True
        '
        'ButtonLogOut
        '
        Me.ButtonLogOut.Location = New System.Drawing.Point(590, 28)
        Me.ButtonLogOut.Name = "ButtonLogOut"
        Me.ButtonLogOut.Size = New System.Drawing.Size(160, 30)
        Me.ButtonLogOut.TabIndex = 8
        Me.ButtonLogOut.Text = "Logout"
        '
        'ButtonRFN
        '
        Me.ButtonRFN.Location = New System.Drawing.Point(590, 60)
        Me.ButtonRFN.Name = "ButtonRFN"
        Me.ButtonRFN.Size = New System.Drawing.Size(160, 30)
        Me.ButtonRFN.TabIndex = 9
        Me.ButtonRFN.Text = "Nuovo QR Orfano"
        '
        'LabelMOD
        '
        Me.LabelMOD.Location = New System.Drawing.Point(590, 98)
        Me.LabelMOD.Name = "LabelMOD"
        Me.LabelMOD.Size = New System.Drawing.Size(60, 20)
        Me.LabelMOD.TabIndex = 10
        Me.LabelMOD.Text = "Modello"
        '
        'TextBoxMod
        '
        Me.TextBoxMod.Location = New System.Drawing.Point(650, 94)
        Me.TextBoxMod.Name = "TextBoxMod"
        Me.TextBoxMod.Size = New System.Drawing.Size(220, 26)
        Me.TextBoxMod.TabIndex = 11
        Me.TextBoxMod.ReadOnly = True
        '
        'TextBoxCAdj
        '
        Me.TextBoxCAdj.Location = New System.Drawing.Point(890, 30)
        Me.TextBoxCAdj.Name = "TextBoxCAdj"
        Me.TextBoxCAdj.Size = New System.Drawing.Size(362, 90)
        Me.TextBoxCAdj.TabIndex = 12
        Me.TextBoxCAdj.Multiline = True
        Me.TextBoxCAdj.ReadOnly = True
        '
        'GroupBoxProcess
        '
        Me.GroupBoxProcess.Controls.Add(Me.LabelCA)
        Me.GroupBoxProcess.Controls.Add(Me.DataGridViewCA)
        Me.GroupBoxProcess.Controls.Add(Me.LabelHE)
        Me.GroupBoxProcess.Controls.Add(Me.DataGridViewHE)
        Me.GroupBoxProcess.Controls.Add(Me.LabelIL)
        Me.GroupBoxProcess.Controls.Add(Me.DataGridViewIL)
        Me.GroupBoxProcess.Location = New System.Drawing.Point(12, 130)
        Me.GroupBoxProcess.Name = "GroupBoxProcess"
        Me.GroupBoxProcess.Size = New System.Drawing.Size(620, 540)
        Me.GroupBoxProcess.TabIndex = 13
        Me.GroupBoxProcess.Text = "Storico Produzione"
        '
        'LabelCA
        '
        Me.LabelCA.Location = New System.Drawing.Point(10, 18)
        Me.LabelCA.Name = "LabelCA"
        Me.LabelCA.Size = New System.Drawing.Size(300, 18)
        Me.LabelCA.TabIndex = 0
        Me.LabelCA.Text = "Core Assy"
        '
        'DataGridViewCA
        '
        Me.DataGridViewCA.Location = New System.Drawing.Point(10, 38)
        Me.DataGridViewCA.Name = "DataGridViewCA"
        Me.DataGridViewCA.Size = New System.Drawing.Size(600, 100)
        Me.DataGridViewCA.TabIndex = 1
        Me.DataGridViewCA.AllowUserToAddRows = False
        Me.DataGridViewCA.AllowUserToDeleteRows = False
        Me.DataGridViewCA.ReadOnly = True
        Me.DataGridViewCA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'LabelHE
        '
        Me.LabelHE.Location = New System.Drawing.Point(10, 146)
        Me.LabelHE.Name = "LabelHE"
        Me.LabelHE.Size = New System.Drawing.Size(300, 18)
        Me.LabelHE.TabIndex = 2
        Me.LabelHE.Text = "Banchi Elio"
        '
        'DataGridViewHE
        '
        Me.DataGridViewHE.Location = New System.Drawing.Point(10, 166)
        Me.DataGridViewHE.Name = "DataGridViewHE"
        Me.DataGridViewHE.Size = New System.Drawing.Size(600, 180)
        Me.DataGridViewHE.TabIndex = 3
        Me.DataGridViewHE.AllowUserToAddRows = False
        Me.DataGridViewHE.AllowUserToDeleteRows = False
        Me.DataGridViewHE.ReadOnly = True
        Me.DataGridViewHE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'LabelIL
        '
        Me.LabelIL.Location = New System.Drawing.Point(10, 354)
        Me.LabelIL.Name = "LabelIL"
        Me.LabelIL.Size = New System.Drawing.Size(300, 18)
        Me.LabelIL.TabIndex = 4
        Me.LabelIL.Text = "Inner Leak"
        '
        'DataGridViewIL
        '
        Me.DataGridViewIL.Location = New System.Drawing.Point(10, 374)
        Me.DataGridViewIL.Name = "DataGridViewIL"
        Me.DataGridViewIL.Size = New System.Drawing.Size(600, 180)
        Me.DataGridViewIL.TabIndex = 5
        Me.DataGridViewIL.AllowUserToAddRows = False
        Me.DataGridViewIL.AllowUserToDeleteRows = False
        Me.DataGridViewIL.ReadOnly = True
        Me.DataGridViewIL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'GroupBoxAnalisysFix
        '
        Me.GroupBoxAnalisysFix.Controls.Add(Me.LabelRH)
        Me.GroupBoxAnalisysFix.Controls.Add(Me.DataGridViewRH)
        Me.GroupBoxAnalisysFix.Controls.Add(Me.LabelRI)
        Me.GroupBoxAnalisysFix.Controls.Add(Me.DataGridViewRI)
        Me.GroupBoxAnalisysFix.Controls.Add(Me.LabelRF)
        Me.GroupBoxAnalisysFix.Controls.Add(Me.DataGridViewRF)
        Me.GroupBoxAnalisysFix.Location = New System.Drawing.Point(644, 130)
        Me.GroupBoxAnalisysFix.Name = "GroupBoxAnalisysFix"
        Me.GroupBoxAnalisysFix.Size = New System.Drawing.Size(608, 540)
        Me.GroupBoxAnalisysFix.TabIndex = 14
        Me.GroupBoxAnalisysFix.Text = "Storico Riparazioni"
        '
        'LabelRH
        '
        Me.LabelRH.Location = New System.Drawing.Point(10, 18)
        Me.LabelRH.Name = "LabelRH"
        Me.LabelRH.Size = New System.Drawing.Size(300, 18)
        Me.LabelRH.TabIndex = 0
        Me.LabelRH.Text = "Rework Elio"
        '
        'DataGridViewRH
        '
        Me.DataGridViewRH.Location = New System.Drawing.Point(10, 38)
        Me.DataGridViewRH.Name = "DataGridViewRH"
        Me.DataGridViewRH.Size = New System.Drawing.Size(588, 100)
        Me.DataGridViewRH.TabIndex = 1
        Me.DataGridViewRH.AllowUserToAddRows = False
        Me.DataGridViewRH.AllowUserToDeleteRows = False
        Me.DataGridViewRH.ReadOnly = True
        Me.DataGridViewRH.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'LabelRI
        '
        Me.LabelRI.Location = New System.Drawing.Point(10, 146)
        Me.LabelRI.Name = "LabelRI"
        Me.LabelRI.Size = New System.Drawing.Size(300, 18)
        Me.LabelRI.TabIndex = 2
        Me.LabelRI.Text = "Rework Inner Leak"
        '
        'DataGridViewRI
        '
        Me.DataGridViewRI.Location = New System.Drawing.Point(10, 166)
        Me.DataGridViewRI.Name = "DataGridViewRI"
        Me.DataGridViewRI.Size = New System.Drawing.Size(588, 180)
        Me.DataGridViewRI.TabIndex = 3
        Me.DataGridViewRI.AllowUserToAddRows = False
        Me.DataGridViewRI.AllowUserToDeleteRows = False
        Me.DataGridViewRI.ReadOnly = True
        Me.DataGridViewRI.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'LabelRF
        '
        Me.LabelRF.Location = New System.Drawing.Point(10, 354)
        Me.LabelRF.Name = "LabelRF"
        Me.LabelRF.Size = New System.Drawing.Size(300, 18)
        Me.LabelRF.TabIndex = 4
        Me.LabelRF.Text = "Rework Fix"
        '
        'DataGridViewRF
        '
        Me.DataGridViewRF.Location = New System.Drawing.Point(10, 374)
        Me.DataGridViewRF.Name = "DataGridViewRF"
        Me.DataGridViewRF.Size = New System.Drawing.Size(588, 180)
        Me.DataGridViewRF.TabIndex = 5
        Me.DataGridViewRF.AllowUserToAddRows = False
        Me.DataGridViewRF.AllowUserToDeleteRows = False
        Me.DataGridViewRF.ReadOnly = True
        Me.DataGridViewRF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'GroupBoxADJ
        '
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX1)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX2)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX3)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX4)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX5)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX6)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX7)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX8)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX9)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX10)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX11)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX12)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX13)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX14)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX15)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX16)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX17)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX18)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX19)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonFIX20)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP1)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP2)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP3)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP4)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP5)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP6)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP7)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP8)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP9)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP10)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP11)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP12)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP13)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP14)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP15)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP16)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP17)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP18)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP19)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonSCRAP20)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonADJ_FIX)
        Me.GroupBoxADJ.Controls.Add(Me.ButtonADJ_SCRAP)
        Me.GroupBoxADJ.Location = New System.Drawing.Point(12, 680)
        Me.GroupBoxADJ.Name = "GroupBoxADJ"
        Me.GroupBoxADJ.Size = New System.Drawing.Size(840, 300)
        Me.GroupBoxADJ.TabIndex = 15
        Me.GroupBoxADJ.Text = "Giudizio"
        '
        'ButtonFIX1
        '
        Me.ButtonFIX1.Location = New System.Drawing.Point(10, 20)
        Me.ButtonFIX1.Name = "ButtonFIX1"
        Me.ButtonFIX1.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX1.TabIndex = 0
        '
        'ButtonFIX2
        '
        Me.ButtonFIX2.Location = New System.Drawing.Point(174, 20)
        Me.ButtonFIX2.Name = "ButtonFIX2"
        Me.ButtonFIX2.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX2.TabIndex = 1
        '
        'ButtonFIX3
        '
        Me.ButtonFIX3.Location = New System.Drawing.Point(338, 20)
        Me.ButtonFIX3.Name = "ButtonFIX3"
        Me.ButtonFIX3.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX3.TabIndex = 2
        '
        'ButtonFIX4
        '
        Me.ButtonFIX4.Location = New System.Drawing.Point(502, 20)
        Me.ButtonFIX4.Name = "ButtonFIX4"
        Me.ButtonFIX4.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX4.TabIndex = 3
        '
        'ButtonFIX5
        '
        Me.ButtonFIX5.Location = New System.Drawing.Point(666, 20)
        Me.ButtonFIX5.Name = "ButtonFIX5"
        Me.ButtonFIX5.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX5.TabIndex = 4
        '
        'ButtonFIX6
        '
        Me.ButtonFIX6.Location = New System.Drawing.Point(10, 76)
        Me.ButtonFIX6.Name = "ButtonFIX6"
        Me.ButtonFIX6.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX6.TabIndex = 5
        '
        'ButtonFIX7
        '
        Me.ButtonFIX7.Location = New System.Drawing.Point(174, 76)
        Me.ButtonFIX7.Name = "ButtonFIX7"
        Me.ButtonFIX7.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX7.TabIndex = 6
        '
        'ButtonFIX8
        '
        Me.ButtonFIX8.Location = New System.Drawing.Point(338, 76)
        Me.ButtonFIX8.Name = "ButtonFIX8"
        Me.ButtonFIX8.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX8.TabIndex = 7
        '
        'ButtonFIX9
        '
        Me.ButtonFIX9.Location = New System.Drawing.Point(502, 76)
        Me.ButtonFIX9.Name = "ButtonFIX9"
        Me.ButtonFIX9.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX9.TabIndex = 8
        '
        'ButtonFIX10
        '
        Me.ButtonFIX10.Location = New System.Drawing.Point(666, 76)
        Me.ButtonFIX10.Name = "ButtonFIX10"
        Me.ButtonFIX10.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX10.TabIndex = 9
        '
        'ButtonFIX11
        '
        Me.ButtonFIX11.Location = New System.Drawing.Point(10, 132)
        Me.ButtonFIX11.Name = "ButtonFIX11"
        Me.ButtonFIX11.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX11.TabIndex = 10
        '
        'ButtonFIX12
        '
        Me.ButtonFIX12.Location = New System.Drawing.Point(174, 132)
        Me.ButtonFIX12.Name = "ButtonFIX12"
        Me.ButtonFIX12.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX12.TabIndex = 11
        '
        'ButtonFIX13
        '
        Me.ButtonFIX13.Location = New System.Drawing.Point(338, 132)
        Me.ButtonFIX13.Name = "ButtonFIX13"
        Me.ButtonFIX13.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX13.TabIndex = 12
        '
        'ButtonFIX14
        '
        Me.ButtonFIX14.Location = New System.Drawing.Point(502, 132)
        Me.ButtonFIX14.Name = "ButtonFIX14"
        Me.ButtonFIX14.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX14.TabIndex = 13
        '
        'ButtonFIX15
        '
        Me.ButtonFIX15.Location = New System.Drawing.Point(666, 132)
        Me.ButtonFIX15.Name = "ButtonFIX15"
        Me.ButtonFIX15.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX15.TabIndex = 14
        '
        'ButtonFIX16
        '
        Me.ButtonFIX16.Location = New System.Drawing.Point(10, 188)
        Me.ButtonFIX16.Name = "ButtonFIX16"
        Me.ButtonFIX16.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX16.TabIndex = 15
        '
        'ButtonFIX17
        '
        Me.ButtonFIX17.Location = New System.Drawing.Point(174, 188)
        Me.ButtonFIX17.Name = "ButtonFIX17"
        Me.ButtonFIX17.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX17.TabIndex = 16
        '
        'ButtonFIX18
        '
        Me.ButtonFIX18.Location = New System.Drawing.Point(338, 188)
        Me.ButtonFIX18.Name = "ButtonFIX18"
        Me.ButtonFIX18.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX18.TabIndex = 17
        '
        'ButtonFIX19
        '
        Me.ButtonFIX19.Location = New System.Drawing.Point(502, 188)
        Me.ButtonFIX19.Name = "ButtonFIX19"
        Me.ButtonFIX19.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX19.TabIndex = 18
        '
        'ButtonFIX20
        '
        Me.ButtonFIX20.Location = New System.Drawing.Point(666, 188)
        Me.ButtonFIX20.Name = "ButtonFIX20"
        Me.ButtonFIX20.Size = New System.Drawing.Size(158, 50)
        Me.ButtonFIX20.TabIndex = 19
        '
        'ButtonSCRAP1
        '
        Me.ButtonSCRAP1.Location = New System.Drawing.Point(10, 20)
        Me.ButtonSCRAP1.Name = "ButtonSCRAP1"
        Me.ButtonSCRAP1.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP1.TabIndex = 20
        Me.ButtonSCRAP1.Visible = False
        '
        'ButtonSCRAP2
        '
        Me.ButtonSCRAP2.Location = New System.Drawing.Point(174, 20)
        Me.ButtonSCRAP2.Name = "ButtonSCRAP2"
        Me.ButtonSCRAP2.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP2.TabIndex = 21
        Me.ButtonSCRAP2.Visible = False
        '
        'ButtonSCRAP3
        '
        Me.ButtonSCRAP3.Location = New System.Drawing.Point(338, 20)
        Me.ButtonSCRAP3.Name = "ButtonSCRAP3"
        Me.ButtonSCRAP3.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP3.TabIndex = 22
        Me.ButtonSCRAP3.Visible = False
        '
        'ButtonSCRAP4
        '
        Me.ButtonSCRAP4.Location = New System.Drawing.Point(502, 20)
        Me.ButtonSCRAP4.Name = "ButtonSCRAP4"
        Me.ButtonSCRAP4.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP4.TabIndex = 23
        Me.ButtonSCRAP4.Visible = False
        '
        'ButtonSCRAP5
        '
        Me.ButtonSCRAP5.Location = New System.Drawing.Point(666, 20)
        Me.ButtonSCRAP5.Name = "ButtonSCRAP5"
        Me.ButtonSCRAP5.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP5.TabIndex = 24
        Me.ButtonSCRAP5.Visible = False
        '
        'ButtonSCRAP6
        '
        Me.ButtonSCRAP6.Location = New System.Drawing.Point(10, 76)
        Me.ButtonSCRAP6.Name = "ButtonSCRAP6"
        Me.ButtonSCRAP6.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP6.TabIndex = 25
        Me.ButtonSCRAP6.Visible = False
        '
        'ButtonSCRAP7
        '
        Me.ButtonSCRAP7.Location = New System.Drawing.Point(174, 76)
        Me.ButtonSCRAP7.Name = "ButtonSCRAP7"
        Me.ButtonSCRAP7.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP7.TabIndex = 26
        Me.ButtonSCRAP7.Visible = False
        '
        'ButtonSCRAP8
        '
        Me.ButtonSCRAP8.Location = New System.Drawing.Point(338, 76)
        Me.ButtonSCRAP8.Name = "ButtonSCRAP8"
        Me.ButtonSCRAP8.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP8.TabIndex = 27
        Me.ButtonSCRAP8.Visible = False
        '
        'ButtonSCRAP9
        '
        Me.ButtonSCRAP9.Location = New System.Drawing.Point(502, 76)
        Me.ButtonSCRAP9.Name = "ButtonSCRAP9"
        Me.ButtonSCRAP9.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP9.TabIndex = 28
        Me.ButtonSCRAP9.Visible = False
        '
        'ButtonSCRAP10
        '
        Me.ButtonSCRAP10.Location = New System.Drawing.Point(666, 76)
        Me.ButtonSCRAP10.Name = "ButtonSCRAP10"
        Me.ButtonSCRAP10.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP10.TabIndex = 29
        Me.ButtonSCRAP10.Visible = False
        '
        'ButtonSCRAP11
        '
        Me.ButtonSCRAP11.Location = New System.Drawing.Point(10, 132)
        Me.ButtonSCRAP11.Name = "ButtonSCRAP11"
        Me.ButtonSCRAP11.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP11.TabIndex = 30
        Me.ButtonSCRAP11.Visible = False
        '
        'ButtonSCRAP12
        '
        Me.ButtonSCRAP12.Location = New System.Drawing.Point(174, 132)
        Me.ButtonSCRAP12.Name = "ButtonSCRAP12"
        Me.ButtonSCRAP12.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP12.TabIndex = 31
        Me.ButtonSCRAP12.Visible = False
        '
        'ButtonSCRAP13
        '
        Me.ButtonSCRAP13.Location = New System.Drawing.Point(338, 132)
        Me.ButtonSCRAP13.Name = "ButtonSCRAP13"
        Me.ButtonSCRAP13.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP13.TabIndex = 32
        Me.ButtonSCRAP13.Visible = False
        '
        'ButtonSCRAP14
        '
        Me.ButtonSCRAP14.Location = New System.Drawing.Point(502, 132)
        Me.ButtonSCRAP14.Name = "ButtonSCRAP14"
        Me.ButtonSCRAP14.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP14.TabIndex = 33
        Me.ButtonSCRAP14.Visible = False
        '
        'ButtonSCRAP15
        '
        Me.ButtonSCRAP15.Location = New System.Drawing.Point(666, 132)
        Me.ButtonSCRAP15.Name = "ButtonSCRAP15"
        Me.ButtonSCRAP15.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP15.TabIndex = 34
        Me.ButtonSCRAP15.Visible = False
        '
        'ButtonSCRAP16
        '
        Me.ButtonSCRAP16.Location = New System.Drawing.Point(10, 188)
        Me.ButtonSCRAP16.Name = "ButtonSCRAP16"
        Me.ButtonSCRAP16.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP16.TabIndex = 35
        Me.ButtonSCRAP16.Visible = False
        '
        'ButtonSCRAP17
        '
        Me.ButtonSCRAP17.Location = New System.Drawing.Point(174, 188)
        Me.ButtonSCRAP17.Name = "ButtonSCRAP17"
        Me.ButtonSCRAP17.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP17.TabIndex = 36
        Me.ButtonSCRAP17.Visible = False
        '
        'ButtonSCRAP18
        '
        Me.ButtonSCRAP18.Location = New System.Drawing.Point(338, 188)
        Me.ButtonSCRAP18.Name = "ButtonSCRAP18"
        Me.ButtonSCRAP18.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP18.TabIndex = 37
        Me.ButtonSCRAP18.Visible = False
        '
        'ButtonSCRAP19
        '
        Me.ButtonSCRAP19.Location = New System.Drawing.Point(502, 188)
        Me.ButtonSCRAP19.Name = "ButtonSCRAP19"
        Me.ButtonSCRAP19.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP19.TabIndex = 38
        Me.ButtonSCRAP19.Visible = False
        '
        'ButtonSCRAP20
        '
        Me.ButtonSCRAP20.Location = New System.Drawing.Point(666, 188)
        Me.ButtonSCRAP20.Name = "ButtonSCRAP20"
        Me.ButtonSCRAP20.Size = New System.Drawing.Size(158, 50)
        Me.ButtonSCRAP20.TabIndex = 39
        Me.ButtonSCRAP20.Visible = False
        '
        'ButtonADJ_FIX
        '
        Me.ButtonADJ_FIX.Location = New System.Drawing.Point(10, 248)
        Me.ButtonADJ_FIX.Name = "ButtonADJ_FIX"
        Me.ButtonADJ_FIX.Size = New System.Drawing.Size(200, 44)
        Me.ButtonADJ_FIX.TabIndex = 40
        Me.ButtonADJ_FIX.Text = "Riparazioni"
        '
        'ButtonADJ_SCRAP
        '
        Me.ButtonADJ_SCRAP.Location = New System.Drawing.Point(222, 248)
        Me.ButtonADJ_SCRAP.Name = "ButtonADJ_SCRAP"
        Me.ButtonADJ_SCRAP.Size = New System.Drawing.Size(200, 44)
        Me.ButtonADJ_SCRAP.TabIndex = 41
        Me.ButtonADJ_SCRAP.Text = "Scarti"
        '
        'GroupBoxMOD
        '
        Me.GroupBoxMOD.Controls.Add(Me.ListBoxMOD)
        Me.GroupBoxMOD.Controls.Add(Me.TextBoxSelMod)
        Me.GroupBoxMOD.Controls.Add(Me.ButtonSMD)
        Me.GroupBoxMOD.Controls.Add(Me.ButtonARF)
        Me.GroupBoxMOD.Location = New System.Drawing.Point(12, 680)
        Me.GroupBoxMOD.Name = "GroupBoxMOD"
        Me.GroupBoxMOD.Size = New System.Drawing.Size(840, 300)
        Me.GroupBoxMOD.TabIndex = 16
        Me.GroupBoxMOD.Text = "Seleziona Modello"
        Me.GroupBoxMOD.Visible = False
        '
        'ListBoxMOD
        '
        Me.ListBoxMOD.Location = New System.Drawing.Point(10, 20)
        Me.ListBoxMOD.Name = "ListBoxMOD"
        Me.ListBoxMOD.Size = New System.Drawing.Size(400, 270)
        Me.ListBoxMOD.TabIndex = 0
        '
        'TextBoxSelMod
        '
        Me.TextBoxSelMod.Location = New System.Drawing.Point(420, 20)
        Me.TextBoxSelMod.Name = "TextBoxSelMod"
        Me.TextBoxSelMod.Size = New System.Drawing.Size(410, 26)
        Me.TextBoxSelMod.TabIndex = 1
        Me.TextBoxSelMod.ReadOnly = True
        '
        'ButtonSMD
        '
        Me.ButtonSMD.Location = New System.Drawing.Point(420, 60)
        Me.ButtonSMD.Name = "ButtonSMD"
        Me.ButtonSMD.Size = New System.Drawing.Size(200, 50)
        Me.ButtonSMD.TabIndex = 2
        Me.ButtonSMD.Text = "Conferma Modello"
        '
        'ButtonARF
        '
        Me.ButtonARF.Location = New System.Drawing.Point(630, 60)
        Me.ButtonARF.Name = "ButtonARF"
        Me.ButtonARF.Size = New System.Drawing.Size(200, 50)
        Me.ButtonARF.TabIndex = 3
        Me.ButtonARF.Text = "Annulla"
        '
        'ChartActShift
        '
        ChartArea1.Name = "ChartArea1"
        Me.ChartActShift.ChartAreas.Add(ChartArea1)
        Me.ChartActShift.Location = New System.Drawing.Point(864, 686)
        Me.ChartActShift.Name = "ChartActShift"
        Series1.ChartArea = "ChartArea1"
        Series1.Color = System.Drawing.Color.Green
        Series1.IsValueShownAsLabel = True
        Series1.Name = "OK"
        Me.ChartActShift.Series.Add(Series1)
        Series2.ChartArea = "ChartArea1"
        Series2.Color = System.Drawing.Color.Red
        Series2.IsValueShownAsLabel = True
        Series2.Name = "KO"
        Me.ChartActShift.Series.Add(Series2)
        Me.ChartActShift.Size = New System.Drawing.Size(388, 294)
        Me.ChartActShift.TabIndex = 17
        '
        'TimerStShift
        '
        Me.TimerStShift.Enabled = True
        Me.TimerStShift.Interval = 30000
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1264, 985)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LabelOPR)
        Me.Controls.Add(Me.TextBoxOpr)
        Me.Controls.Add(Me.LabelGDE)
        Me.Controls.Add(Me.TextBoxDataEnty)
        Me.Controls.Add(Me.LabelQRC)
        Me.Controls.Add(Me.TextBoxQR)
        Me.Controls.Add(Me.ButtonLogOut)
        Me.Controls.Add(Me.ButtonRFN)
        Me.Controls.Add(Me.LabelMOD)
        Me.Controls.Add(Me.TextBoxMod)
        Me.Controls.Add(Me.TextBoxCAdj)
        Me.Controls.Add(Me.GroupBoxProcess)
        Me.Controls.Add(Me.GroupBoxAnalisysFix)
        Me.Controls.Add(Me.GroupBoxADJ)
        Me.Controls.Add(Me.GroupBoxMOD)
        Me.Controls.Add(Me.ChartActShift)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "Rework Fix - Riparazione Evaporatori"
        Me.MenuStrip1.ResumeLayout(False)
        Me.GroupBoxProcess.ResumeLayout(False)
        Me.GroupBoxAnalisysFix.ResumeLayout(False)
        Me.GroupBoxADJ.ResumeLayout(False)
        Me.GroupBoxMOD.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
