Partial Class frmAssettoMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssettoMain))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSLInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSLVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSLmaxlaps = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSLLogfile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RennenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpecialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnzeigeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZeigeButtonsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResultGesamtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridEinfachToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridKomplettToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummenOvertakesAuf0SetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummenLapsLedAuf0SetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdressStringAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZeigeIncidentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarAktivierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DGVResult = New System.Windows.Forms.DataGridView()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbAllesS8 = New System.Windows.Forms.RadioButton()
        Me.rbAllesS7 = New System.Windows.Forms.RadioButton()
        Me.rbAllesS6 = New System.Windows.Forms.RadioButton()
        Me.rbAllesS5 = New System.Windows.Forms.RadioButton()
        Me.rbAllesS4 = New System.Windows.Forms.RadioButton()
        Me.rbAllesS3 = New System.Windows.Forms.RadioButton()
        Me.rbAllesS2 = New System.Windows.Forms.RadioButton()
        Me.rbAllesS1 = New System.Windows.Forms.RadioButton()
        Me.rbResultAlles = New System.Windows.Forms.RadioButton()
        Me.TabLapsFromLog = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.rbServer8 = New System.Windows.Forms.RadioButton()
        Me.cbDriver = New System.Windows.Forms.ComboBox()
        Me.rbServer7 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbStrecke = New System.Windows.Forms.RadioButton()
        Me.rbFahrer = New System.Windows.Forms.RadioButton()
        Me.btLöschenLaps = New System.Windows.Forms.Button()
        Me.rbRunde = New System.Windows.Forms.RadioButton()
        Me.rbServer6 = New System.Windows.Forms.RadioButton()
        Me.rbServer5 = New System.Windows.Forms.RadioButton()
        Me.rbAlles = New System.Windows.Forms.RadioButton()
        Me.rbServer4 = New System.Windows.Forms.RadioButton()
        Me.rbServer3 = New System.Windows.Forms.RadioButton()
        Me.rbServer2 = New System.Windows.Forms.RadioButton()
        Me.rbServer1 = New System.Windows.Forms.RadioButton()
        Me.DGVq = New System.Windows.Forms.DataGridView()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.btReadFile = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.btResult = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btGroup = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.btCalculatePos = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btDifferenz = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.WEB = New System.Windows.Forms.TextBox()
        Me.WEB2 = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbABB = New System.Windows.Forms.RadioButton()
        Me.rbZENMETOR = New System.Windows.Forms.RadioButton()
        Me.txtStreckenlänge = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkTraining = New System.Windows.Forms.CheckBox()
        Me.chkAutomatisch = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkS8 = New System.Windows.Forms.CheckBox()
        Me.chkS1 = New System.Windows.Forms.CheckBox()
        Me.chkS2 = New System.Windows.Forms.CheckBox()
        Me.chkS7 = New System.Windows.Forms.CheckBox()
        Me.chkS3 = New System.Windows.Forms.CheckBox()
        Me.chkS6 = New System.Windows.Forms.CheckBox()
        Me.chkS4 = New System.Windows.Forms.CheckBox()
        Me.chkS5 = New System.Windows.Forms.CheckBox()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.txtzeitbis = New System.Windows.Forms.MaskedTextBox()
        Me.txtzeitvon = New System.Windows.Forms.MaskedTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtdatumbis = New System.Windows.Forms.MaskedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtdatumvon = New System.Windows.Forms.MaskedTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.txtaddressstring = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRunden = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btUpload = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.txtFTPOrdner = New System.Windows.Forms.TextBox()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.rbSerienevent = New System.Windows.Forms.RadioButton()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.rbWochenevent = New System.Windows.Forms.RadioButton()
        Me.rbSpontan = New System.Windows.Forms.RadioButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.DGVlapbylap = New System.Windows.Forms.DataGridView()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.DGVQualification = New System.Windows.Forms.DataGridView()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.DGVGaps = New System.Windows.Forms.DataGridView()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.DGVTraining = New System.Windows.Forms.DataGridView()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.pChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.gChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSLogLesen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSAnalyseStart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSClearAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TT1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DGVResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TabLapsFromLog.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DGVq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.DGVlapbylap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.DGVQualification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.DGVGaps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        CType(Me.DGVTraining, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        CType(Me.pChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.gChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSLInfo, Me.TSLVersion, Me.TSLmaxlaps, Me.ToolStripStatusLabel1, Me.TSLLogfile})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 740)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(994, 24)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TSLInfo
        '
        Me.TSLInfo.AutoSize = False
        Me.TSLInfo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TSLInfo.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.TSLInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSLInfo.Name = "TSLInfo"
        Me.TSLInfo.Size = New System.Drawing.Size(250, 19)
        Me.TSLInfo.Text = "Info"
        Me.TSLInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TSLVersion
        '
        Me.TSLVersion.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TSLVersion.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.TSLVersion.Name = "TSLVersion"
        Me.TSLVersion.Size = New System.Drawing.Size(50, 19)
        Me.TSLVersion.Text = "Version"
        Me.TSLVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TSLmaxlaps
        '
        Me.TSLmaxlaps.AutoSize = False
        Me.TSLmaxlaps.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TSLmaxlaps.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.TSLmaxlaps.Name = "TSLmaxlaps"
        Me.TSLmaxlaps.Size = New System.Drawing.Size(120, 19)
        Me.TSLmaxlaps.Text = "max Laps im Log"
        Me.TSLmaxlaps.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(97, 19)
        Me.ToolStripStatusLabel1.Text = "aktueller Logfile: "
        '
        'TSLLogfile
        '
        Me.TSLLogfile.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TSLLogfile.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.TSLLogfile.Name = "TSLLogfile"
        Me.TSLLogfile.Size = New System.Drawing.Size(44, 19)
        Me.TSLLogfile.Text = "logfile"
        Me.TSLLogfile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.RennenToolStripMenuItem, Me.AnzeigeToolStripMenuItem, Me.DebugToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(994, 24)
        Me.MenuStrip1.TabIndex = 22
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportierenToolStripMenuItem, Me.EndeToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem.Text = "Datei"
        '
        'ExportierenToolStripMenuItem
        '
        Me.ExportierenToolStripMenuItem.Name = "ExportierenToolStripMenuItem"
        Me.ExportierenToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.ExportierenToolStripMenuItem.Text = "Exportieren"
        '
        'EndeToolStripMenuItem
        '
        Me.EndeToolStripMenuItem.Name = "EndeToolStripMenuItem"
        Me.EndeToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.EndeToolStripMenuItem.Text = "Ende"
        '
        'RennenToolStripMenuItem
        '
        Me.RennenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpecialToolStripMenuItem})
        Me.RennenToolStripMenuItem.Name = "RennenToolStripMenuItem"
        Me.RennenToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.RennenToolStripMenuItem.Text = "Rennen"
        '
        'SpecialToolStripMenuItem
        '
        Me.SpecialToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem})
        Me.SpecialToolStripMenuItem.Name = "SpecialToolStripMenuItem"
        Me.SpecialToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.SpecialToolStripMenuItem.Text = "Special"
        '
        'MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem
        '
        Me.MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem.Name = "MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem"
        Me.MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(299, 22)
        Me.MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem.Text = "Markierten Fahrern eine Runde hinzufügen"
        '
        'AnzeigeToolStripMenuItem
        '
        Me.AnzeigeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZeigeButtonsToolStripMenuItem, Me.ResultGesamtToolStripMenuItem})
        Me.AnzeigeToolStripMenuItem.Name = "AnzeigeToolStripMenuItem"
        Me.AnzeigeToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.AnzeigeToolStripMenuItem.Text = "Anzeige"
        '
        'ZeigeButtonsToolStripMenuItem
        '
        Me.ZeigeButtonsToolStripMenuItem.Name = "ZeigeButtonsToolStripMenuItem"
        Me.ZeigeButtonsToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ZeigeButtonsToolStripMenuItem.Text = "zeige Buttons (Debug)"
        '
        'ResultGesamtToolStripMenuItem
        '
        Me.ResultGesamtToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GridEinfachToolStripMenuItem, Me.GridKomplettToolStripMenuItem})
        Me.ResultGesamtToolStripMenuItem.Name = "ResultGesamtToolStripMenuItem"
        Me.ResultGesamtToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ResultGesamtToolStripMenuItem.Text = "Anzeige im Grid"
        '
        'GridEinfachToolStripMenuItem
        '
        Me.GridEinfachToolStripMenuItem.Name = "GridEinfachToolStripMenuItem"
        Me.GridEinfachToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.GridEinfachToolStripMenuItem.Text = "Grid einfach"
        '
        'GridKomplettToolStripMenuItem
        '
        Me.GridKomplettToolStripMenuItem.Name = "GridKomplettToolStripMenuItem"
        Me.GridKomplettToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.GridKomplettToolStripMenuItem.Text = "Grid komplett"
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SummenOvertakesAuf0SetzenToolStripMenuItem, Me.SummenLapsLedAuf0SetzenToolStripMenuItem, Me.AdressStringAnzeigenToolStripMenuItem, Me.ZeigeIncidentsToolStripMenuItem, Me.ToolbarAktivierenToolStripMenuItem})
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.DebugToolStripMenuItem.Text = "Debug"
        '
        'SummenOvertakesAuf0SetzenToolStripMenuItem
        '
        Me.SummenOvertakesAuf0SetzenToolStripMenuItem.Name = "SummenOvertakesAuf0SetzenToolStripMenuItem"
        Me.SummenOvertakesAuf0SetzenToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.SummenOvertakesAuf0SetzenToolStripMenuItem.Text = "Summen Overtakes auf 0 setzen"
        '
        'SummenLapsLedAuf0SetzenToolStripMenuItem
        '
        Me.SummenLapsLedAuf0SetzenToolStripMenuItem.Name = "SummenLapsLedAuf0SetzenToolStripMenuItem"
        Me.SummenLapsLedAuf0SetzenToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.SummenLapsLedAuf0SetzenToolStripMenuItem.Text = "Summen LapsLed auf 0 setzen"
        '
        'AdressStringAnzeigenToolStripMenuItem
        '
        Me.AdressStringAnzeigenToolStripMenuItem.Name = "AdressStringAnzeigenToolStripMenuItem"
        Me.AdressStringAnzeigenToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.AdressStringAnzeigenToolStripMenuItem.Text = "AdressString anzeigen"
        '
        'ZeigeIncidentsToolStripMenuItem
        '
        Me.ZeigeIncidentsToolStripMenuItem.Name = "ZeigeIncidentsToolStripMenuItem"
        Me.ZeigeIncidentsToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ZeigeIncidentsToolStripMenuItem.Text = "Zeige Incidents"
        '
        'ToolbarAktivierenToolStripMenuItem
        '
        Me.ToolbarAktivierenToolStripMenuItem.Name = "ToolbarAktivierenToolStripMenuItem"
        Me.ToolbarAktivierenToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ToolbarAktivierenToolStripMenuItem.Text = "Toolbar aktivieren"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DGVResult)
        Me.TabPage2.Controls.Add(Me.Button5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1071, 499)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Result Gesamt"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DGVResult
        '
        Me.DGVResult.AllowUserToAddRows = False
        Me.DGVResult.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGVResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVResult.Location = New System.Drawing.Point(6, 55)
        Me.DGVResult.Name = "DGVResult"
        Me.DGVResult.Size = New System.Drawing.Size(1282, 401)
        Me.DGVResult.TabIndex = 0
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(684, 19)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(183, 23)
        Me.Button5.TabIndex = 23
        Me.Button5.Text = "endgültig speichern"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbAllesS8)
        Me.GroupBox2.Controls.Add(Me.rbAllesS7)
        Me.GroupBox2.Controls.Add(Me.rbAllesS6)
        Me.GroupBox2.Controls.Add(Me.rbAllesS5)
        Me.GroupBox2.Controls.Add(Me.rbAllesS4)
        Me.GroupBox2.Controls.Add(Me.rbAllesS3)
        Me.GroupBox2.Controls.Add(Me.rbAllesS2)
        Me.GroupBox2.Controls.Add(Me.rbAllesS1)
        Me.GroupBox2.Controls.Add(Me.rbResultAlles)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 52)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(636, 43)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "anzeigen"
        '
        'rbAllesS8
        '
        Me.rbAllesS8.AutoSize = True
        Me.rbAllesS8.Location = New System.Drawing.Point(557, 20)
        Me.rbAllesS8.Name = "rbAllesS8"
        Me.rbAllesS8.Size = New System.Drawing.Size(65, 17)
        Me.rbAllesS8.TabIndex = 3
        Me.rbAllesS8.Text = "Server 8"
        Me.rbAllesS8.UseVisualStyleBackColor = True
        '
        'rbAllesS7
        '
        Me.rbAllesS7.AutoSize = True
        Me.rbAllesS7.Location = New System.Drawing.Point(486, 19)
        Me.rbAllesS7.Name = "rbAllesS7"
        Me.rbAllesS7.Size = New System.Drawing.Size(65, 17)
        Me.rbAllesS7.TabIndex = 4
        Me.rbAllesS7.Text = "Server 7"
        Me.rbAllesS7.UseVisualStyleBackColor = True
        '
        'rbAllesS6
        '
        Me.rbAllesS6.AutoSize = True
        Me.rbAllesS6.Location = New System.Drawing.Point(415, 19)
        Me.rbAllesS6.Name = "rbAllesS6"
        Me.rbAllesS6.Size = New System.Drawing.Size(65, 17)
        Me.rbAllesS6.TabIndex = 1
        Me.rbAllesS6.Text = "Server 6"
        Me.rbAllesS6.UseVisualStyleBackColor = True
        '
        'rbAllesS5
        '
        Me.rbAllesS5.AutoSize = True
        Me.rbAllesS5.Location = New System.Drawing.Point(344, 19)
        Me.rbAllesS5.Name = "rbAllesS5"
        Me.rbAllesS5.Size = New System.Drawing.Size(65, 17)
        Me.rbAllesS5.TabIndex = 2
        Me.rbAllesS5.Text = "Server 5"
        Me.rbAllesS5.UseVisualStyleBackColor = True
        '
        'rbAllesS4
        '
        Me.rbAllesS4.AutoSize = True
        Me.rbAllesS4.Location = New System.Drawing.Point(271, 20)
        Me.rbAllesS4.Name = "rbAllesS4"
        Me.rbAllesS4.Size = New System.Drawing.Size(65, 17)
        Me.rbAllesS4.TabIndex = 0
        Me.rbAllesS4.Text = "Server 4"
        Me.rbAllesS4.UseVisualStyleBackColor = True
        '
        'rbAllesS3
        '
        Me.rbAllesS3.AutoSize = True
        Me.rbAllesS3.Location = New System.Drawing.Point(200, 19)
        Me.rbAllesS3.Name = "rbAllesS3"
        Me.rbAllesS3.Size = New System.Drawing.Size(65, 17)
        Me.rbAllesS3.TabIndex = 0
        Me.rbAllesS3.Text = "Server 3"
        Me.rbAllesS3.UseVisualStyleBackColor = True
        '
        'rbAllesS2
        '
        Me.rbAllesS2.AutoSize = True
        Me.rbAllesS2.Location = New System.Drawing.Point(129, 19)
        Me.rbAllesS2.Name = "rbAllesS2"
        Me.rbAllesS2.Size = New System.Drawing.Size(65, 17)
        Me.rbAllesS2.TabIndex = 0
        Me.rbAllesS2.Text = "Server 2"
        Me.rbAllesS2.UseVisualStyleBackColor = True
        '
        'rbAllesS1
        '
        Me.rbAllesS1.AutoSize = True
        Me.rbAllesS1.Location = New System.Drawing.Point(58, 19)
        Me.rbAllesS1.Name = "rbAllesS1"
        Me.rbAllesS1.Size = New System.Drawing.Size(65, 17)
        Me.rbAllesS1.TabIndex = 0
        Me.rbAllesS1.Text = "Server 1"
        Me.rbAllesS1.UseVisualStyleBackColor = True
        '
        'rbResultAlles
        '
        Me.rbResultAlles.AutoSize = True
        Me.rbResultAlles.Checked = True
        Me.rbResultAlles.Location = New System.Drawing.Point(6, 19)
        Me.rbResultAlles.Name = "rbResultAlles"
        Me.rbResultAlles.Size = New System.Drawing.Size(46, 17)
        Me.rbResultAlles.TabIndex = 0
        Me.rbResultAlles.TabStop = True
        Me.rbResultAlles.Text = "alles"
        Me.rbResultAlles.UseVisualStyleBackColor = True
        '
        'TabLapsFromLog
        '
        Me.TabLapsFromLog.Controls.Add(Me.GroupBox1)
        Me.TabLapsFromLog.Controls.Add(Me.DGVq)
        Me.TabLapsFromLog.Controls.Add(Me.DGV)
        Me.TabLapsFromLog.Location = New System.Drawing.Point(4, 22)
        Me.TabLapsFromLog.Name = "TabLapsFromLog"
        Me.TabLapsFromLog.Padding = New System.Windows.Forms.Padding(3)
        Me.TabLapsFromLog.Size = New System.Drawing.Size(1071, 499)
        Me.TabLapsFromLog.TabIndex = 0
        Me.TabLapsFromLog.Text = "Laps from Log"
        Me.TabLapsFromLog.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.rbServer8)
        Me.GroupBox1.Controls.Add(Me.cbDriver)
        Me.GroupBox1.Controls.Add(Me.rbServer7)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.rbServer6)
        Me.GroupBox1.Controls.Add(Me.rbServer5)
        Me.GroupBox1.Controls.Add(Me.rbAlles)
        Me.GroupBox1.Controls.Add(Me.rbServer4)
        Me.GroupBox1.Controls.Add(Me.rbServer3)
        Me.GroupBox1.Controls.Add(Me.rbServer2)
        Me.GroupBox1.Controls.Add(Me.rbServer1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 186)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(649, 77)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(445, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Filter"
        '
        'rbServer8
        '
        Me.rbServer8.AutoSize = True
        Me.rbServer8.Location = New System.Drawing.Point(575, 14)
        Me.rbServer8.Name = "rbServer8"
        Me.rbServer8.Size = New System.Drawing.Size(65, 17)
        Me.rbServer8.TabIndex = 3
        Me.rbServer8.Text = "Server 8"
        Me.rbServer8.UseVisualStyleBackColor = True
        '
        'cbDriver
        '
        Me.cbDriver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDriver.FormattingEnabled = True
        Me.cbDriver.Location = New System.Drawing.Point(480, 45)
        Me.cbDriver.Name = "cbDriver"
        Me.cbDriver.Size = New System.Drawing.Size(155, 21)
        Me.cbDriver.TabIndex = 22
        '
        'rbServer7
        '
        Me.rbServer7.AutoSize = True
        Me.rbServer7.Location = New System.Drawing.Point(504, 14)
        Me.rbServer7.Name = "rbServer7"
        Me.rbServer7.Size = New System.Drawing.Size(65, 17)
        Me.rbServer7.TabIndex = 4
        Me.rbServer7.Text = "Server 7"
        Me.rbServer7.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbStrecke)
        Me.GroupBox3.Controls.Add(Me.rbFahrer)
        Me.GroupBox3.Controls.Add(Me.btLöschenLaps)
        Me.GroupBox3.Controls.Add(Me.rbRunde)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 36)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(340, 35)
        Me.GroupBox3.TabIndex = 21
        Me.GroupBox3.TabStop = False
        '
        'rbStrecke
        '
        Me.rbStrecke.AutoSize = True
        Me.rbStrecke.Location = New System.Drawing.Point(142, 13)
        Me.rbStrecke.Name = "rbStrecke"
        Me.rbStrecke.Size = New System.Drawing.Size(62, 17)
        Me.rbStrecke.TabIndex = 21
        Me.rbStrecke.TabStop = True
        Me.rbStrecke.Text = "Strecke"
        Me.rbStrecke.UseVisualStyleBackColor = True
        '
        'rbFahrer
        '
        Me.rbFahrer.AutoSize = True
        Me.rbFahrer.Location = New System.Drawing.Point(71, 14)
        Me.rbFahrer.Name = "rbFahrer"
        Me.rbFahrer.Size = New System.Drawing.Size(55, 17)
        Me.rbFahrer.TabIndex = 1
        Me.rbFahrer.Text = "Fahrer"
        Me.rbFahrer.UseVisualStyleBackColor = True
        '
        'btLöschenLaps
        '
        Me.btLöschenLaps.Location = New System.Drawing.Point(235, 12)
        Me.btLöschenLaps.Name = "btLöschenLaps"
        Me.btLöschenLaps.Size = New System.Drawing.Size(68, 20)
        Me.btLöschenLaps.TabIndex = 20
        Me.btLöschenLaps.Text = "Löschen!"
        Me.btLöschenLaps.UseVisualStyleBackColor = True
        '
        'rbRunde
        '
        Me.rbRunde.AutoSize = True
        Me.rbRunde.Checked = True
        Me.rbRunde.Location = New System.Drawing.Point(6, 14)
        Me.rbRunde.Name = "rbRunde"
        Me.rbRunde.Size = New System.Drawing.Size(63, 17)
        Me.rbRunde.TabIndex = 0
        Me.rbRunde.TabStop = True
        Me.rbRunde.Text = "Runden"
        Me.rbRunde.UseVisualStyleBackColor = True
        '
        'rbServer6
        '
        Me.rbServer6.AutoSize = True
        Me.rbServer6.Location = New System.Drawing.Point(433, 14)
        Me.rbServer6.Name = "rbServer6"
        Me.rbServer6.Size = New System.Drawing.Size(65, 17)
        Me.rbServer6.TabIndex = 1
        Me.rbServer6.Text = "Server 6"
        Me.rbServer6.UseVisualStyleBackColor = True
        '
        'rbServer5
        '
        Me.rbServer5.AutoSize = True
        Me.rbServer5.Location = New System.Drawing.Point(362, 14)
        Me.rbServer5.Name = "rbServer5"
        Me.rbServer5.Size = New System.Drawing.Size(65, 17)
        Me.rbServer5.TabIndex = 2
        Me.rbServer5.Text = "Server 5"
        Me.rbServer5.UseVisualStyleBackColor = True
        '
        'rbAlles
        '
        Me.rbAlles.AutoSize = True
        Me.rbAlles.Checked = True
        Me.rbAlles.Location = New System.Drawing.Point(12, 14)
        Me.rbAlles.Name = "rbAlles"
        Me.rbAlles.Size = New System.Drawing.Size(46, 17)
        Me.rbAlles.TabIndex = 0
        Me.rbAlles.TabStop = True
        Me.rbAlles.Text = "alles"
        Me.rbAlles.UseVisualStyleBackColor = True
        '
        'rbServer4
        '
        Me.rbServer4.AutoSize = True
        Me.rbServer4.Location = New System.Drawing.Point(290, 14)
        Me.rbServer4.Name = "rbServer4"
        Me.rbServer4.Size = New System.Drawing.Size(65, 17)
        Me.rbServer4.TabIndex = 0
        Me.rbServer4.Text = "Server 4"
        Me.rbServer4.UseVisualStyleBackColor = True
        '
        'rbServer3
        '
        Me.rbServer3.AutoSize = True
        Me.rbServer3.Location = New System.Drawing.Point(219, 14)
        Me.rbServer3.Name = "rbServer3"
        Me.rbServer3.Size = New System.Drawing.Size(65, 17)
        Me.rbServer3.TabIndex = 0
        Me.rbServer3.Text = "Server 3"
        Me.rbServer3.UseVisualStyleBackColor = True
        '
        'rbServer2
        '
        Me.rbServer2.AutoSize = True
        Me.rbServer2.Location = New System.Drawing.Point(148, 14)
        Me.rbServer2.Name = "rbServer2"
        Me.rbServer2.Size = New System.Drawing.Size(65, 17)
        Me.rbServer2.TabIndex = 0
        Me.rbServer2.Text = "Server 2"
        Me.rbServer2.UseVisualStyleBackColor = True
        '
        'rbServer1
        '
        Me.rbServer1.AutoSize = True
        Me.rbServer1.Location = New System.Drawing.Point(77, 14)
        Me.rbServer1.Name = "rbServer1"
        Me.rbServer1.Size = New System.Drawing.Size(65, 17)
        Me.rbServer1.TabIndex = 0
        Me.rbServer1.Text = "Server 1"
        Me.rbServer1.UseVisualStyleBackColor = True
        '
        'DGVq
        '
        Me.DGVq.AllowUserToAddRows = False
        Me.DGVq.AllowUserToDeleteRows = False
        Me.DGVq.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVq.Location = New System.Drawing.Point(6, 15)
        Me.DGVq.Name = "DGVq"
        Me.DGVq.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVq.Size = New System.Drawing.Size(1078, 164)
        Me.DGVq.TabIndex = 12
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Location = New System.Drawing.Point(6, 269)
        Me.DGV.Name = "DGV"
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(1078, 276)
        Me.DGV.TabIndex = 8
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel1)
        Me.TabPage3.Controls.Add(Me.TextBox2)
        Me.TabPage3.Controls.Add(Me.TextBox1)
        Me.TabPage3.Controls.Add(Me.WEB)
        Me.TabPage3.Controls.Add(Me.WEB2)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.rbABB)
        Me.TabPage3.Controls.Add(Me.rbZENMETOR)
        Me.TabPage3.Controls.Add(Me.txtStreckenlänge)
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Controls.Add(Me.Button6)
        Me.TabPage3.Controls.Add(Me.txtaddressstring)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.txtRunden)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1071, 499)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Eventinfo & Download Log"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button14)
        Me.Panel1.Controls.Add(Me.btReadFile)
        Me.Panel1.Controls.Add(Me.Button13)
        Me.Panel1.Controls.Add(Me.btResult)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.btGroup)
        Me.Panel1.Controls.Add(Me.Button11)
        Me.Panel1.Controls.Add(Me.btCalculatePos)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.btDifferenz)
        Me.Panel1.Controls.Add(Me.Button10)
        Me.Panel1.Controls.Add(Me.Button8)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Controls.Add(Me.Button9)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Location = New System.Drawing.Point(809, 17)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(117, 413)
        Me.Panel1.TabIndex = 48
        Me.Panel1.Visible = False
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(4, 346)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(108, 20)
        Me.Button14.TabIndex = 31
        Me.Button14.Text = "Overtakes"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'btReadFile
        '
        Me.btReadFile.Location = New System.Drawing.Point(3, 3)
        Me.btReadFile.Name = "btReadFile"
        Me.btReadFile.Size = New System.Drawing.Size(110, 21)
        Me.btReadFile.TabIndex = 9
        Me.btReadFile.Text = "1 read file"
        Me.btReadFile.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(5, 372)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(107, 23)
        Me.Button13.TabIndex = 46
        Me.Button13.Text = "Test"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'btResult
        '
        Me.btResult.Location = New System.Drawing.Point(3, 56)
        Me.btResult.Name = "btResult"
        Me.btResult.Size = New System.Drawing.Size(110, 21)
        Me.btResult.TabIndex = 11
        Me.btResult.Text = "get driver results"
        Me.btResult.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(4, 318)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(109, 21)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "Laps lead"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(5, 480)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(109, 25)
        Me.Button4.TabIndex = 19
        Me.Button4.Text = "calculate schniit"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'btGroup
        '
        Me.btGroup.Location = New System.Drawing.Point(3, 30)
        Me.btGroup.Name = "btGroup"
        Me.btGroup.Size = New System.Drawing.Size(110, 20)
        Me.btGroup.TabIndex = 10
        Me.btGroup.Text = "group driver"
        Me.btGroup.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(4, 293)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(109, 19)
        Me.Button11.TabIndex = 2
        Me.Button11.Text = "Write Laps"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'btCalculatePos
        '
        Me.btCalculatePos.Location = New System.Drawing.Point(3, 189)
        Me.btCalculatePos.Name = "btCalculatePos"
        Me.btCalculatePos.Size = New System.Drawing.Size(109, 21)
        Me.btCalculatePos.TabIndex = 13
        Me.btCalculatePos.Text = "calculate positions"
        Me.btCalculatePos.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 83)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 20)
        Me.Button1.TabIndex = 29
        Me.Button1.Text = "racetimesec prüf"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btDifferenz
        '
        Me.btDifferenz.Location = New System.Drawing.Point(3, 162)
        Me.btDifferenz.Name = "btDifferenz"
        Me.btDifferenz.Size = New System.Drawing.Size(110, 21)
        Me.btDifferenz.TabIndex = 17
        Me.btDifferenz.Text = "Startdifferenz"
        Me.btDifferenz.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(3, 266)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(109, 21)
        Me.Button10.TabIndex = 1
        Me.Button10.Text = "Header Driver"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(3, 135)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(110, 21)
        Me.Button8.TabIndex = 25
        Me.Button8.Text = "get last lap winner"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(3, 216)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(109, 19)
        Me.Button7.TabIndex = 28
        Me.Button7.Text = "Serverresultat"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(3, 109)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(110, 20)
        Me.Button9.TabIndex = 26
        Me.Button9.Text = "Serverwerte"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 241)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(109, 19)
        Me.Button2.TabIndex = 27
        Me.Button2.Text = "Diff Text"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(719, 75)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(139, 20)
        Me.TextBox2.TabIndex = 45
        Me.TextBox2.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(719, 39)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(140, 20)
        Me.TextBox1.TabIndex = 44
        Me.TextBox1.Visible = False
        '
        'WEB
        '
        Me.WEB.Location = New System.Drawing.Point(651, 218)
        Me.WEB.Multiline = True
        Me.WEB.Name = "WEB"
        Me.WEB.Size = New System.Drawing.Size(617, 93)
        Me.WEB.TabIndex = 43
        Me.WEB.Visible = False
        '
        'WEB2
        '
        Me.WEB2.Location = New System.Drawing.Point(651, 319)
        Me.WEB2.Name = "WEB2"
        Me.WEB2.Size = New System.Drawing.Size(617, 93)
        Me.WEB2.TabIndex = 42
        Me.WEB2.Text = ""
        Me.WEB2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(658, 164)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(170, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Streckenlängelänge in m (optional)"
        Me.Label1.Visible = False
        '
        'rbABB
        '
        Me.rbABB.AutoSize = True
        Me.rbABB.Image = My.Resources.Resources._DRAVEVIO
        Me.rbABB.Location = New System.Drawing.Point(219, 211)
        Me.rbABB.Name = "rbABB"
        Me.rbABB.Size = New System.Drawing.Size(190, 87)
        Me.rbABB.TabIndex = 41
        Me.rbABB.UseVisualStyleBackColor = True
        '
        'rbZENMETOR
        '
        Me.rbZENMETOR.AutoSize = True
        Me.rbZENMETOR.Checked = True
        Me.rbZENMETOR.Image = CType(resources.GetObject("rbZENMETOR.Image"), System.Drawing.Image)
        Me.rbZENMETOR.Location = New System.Drawing.Point(19, 209)
        Me.rbZENMETOR.Name = "rbZENMETOR"
        Me.rbZENMETOR.Size = New System.Drawing.Size(202, 90)
        Me.rbZENMETOR.TabIndex = 40
        Me.rbZENMETOR.TabStop = True
        Me.rbZENMETOR.UseVisualStyleBackColor = True
        '
        'txtStreckenlänge
        '
        Me.txtStreckenlänge.Location = New System.Drawing.Point(834, 161)
        Me.txtStreckenlänge.Name = "txtStreckenlänge"
        Me.txtStreckenlänge.Size = New System.Drawing.Size(68, 20)
        Me.txtStreckenlänge.TabIndex = 23
        Me.txtStreckenlänge.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkTraining)
        Me.GroupBox4.Controls.Add(Me.chkAutomatisch)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.WebBrowser1)
        Me.GroupBox4.Controls.Add(Me.txtzeitbis)
        Me.GroupBox4.Controls.Add(Me.txtzeitvon)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtdatumbis)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.txtdatumvon)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Location = New System.Drawing.Point(19, 17)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(601, 190)
        Me.GroupBox4.TabIndex = 39
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Reporterstring erstellen"
        '
        'chkTraining
        '
        Me.chkTraining.AutoSize = True
        Me.chkTraining.Location = New System.Drawing.Point(23, 162)
        Me.chkTraining.Name = "chkTraining"
        Me.chkTraining.Size = New System.Drawing.Size(114, 17)
        Me.chkTraining.TabIndex = 44
        Me.chkTraining.Text = "incl. freies Training"
        Me.chkTraining.UseVisualStyleBackColor = True
        '
        'chkAutomatisch
        '
        Me.chkAutomatisch.AutoSize = True
        Me.chkAutomatisch.Checked = True
        Me.chkAutomatisch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutomatisch.Location = New System.Drawing.Point(169, 162)
        Me.chkAutomatisch.Name = "chkAutomatisch"
        Me.chkAutomatisch.Size = New System.Drawing.Size(127, 17)
        Me.chkAutomatisch.TabIndex = 47
        Me.chkAutomatisch.Text = "Komplett automatisch"
        Me.chkAutomatisch.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkS8)
        Me.GroupBox5.Controls.Add(Me.chkS1)
        Me.GroupBox5.Controls.Add(Me.chkS2)
        Me.GroupBox5.Controls.Add(Me.chkS7)
        Me.GroupBox5.Controls.Add(Me.chkS3)
        Me.GroupBox5.Controls.Add(Me.chkS6)
        Me.GroupBox5.Controls.Add(Me.chkS4)
        Me.GroupBox5.Controls.Add(Me.chkS5)
        Me.GroupBox5.Location = New System.Drawing.Point(15, 94)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(580, 53)
        Me.GroupBox5.TabIndex = 43
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Server auswählen"
        '
        'chkS8
        '
        Me.chkS8.AutoSize = True
        Me.chkS8.Location = New System.Drawing.Point(514, 27)
        Me.chkS8.Name = "chkS8"
        Me.chkS8.Size = New System.Drawing.Size(66, 17)
        Me.chkS8.TabIndex = 41
        Me.chkS8.Text = "Server 8"
        Me.chkS8.UseVisualStyleBackColor = True
        '
        'chkS1
        '
        Me.chkS1.AutoSize = True
        Me.chkS1.Checked = True
        Me.chkS1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkS1.Location = New System.Drawing.Point(8, 27)
        Me.chkS1.Name = "chkS1"
        Me.chkS1.Size = New System.Drawing.Size(66, 17)
        Me.chkS1.TabIndex = 33
        Me.chkS1.Text = "Server 1"
        Me.chkS1.UseVisualStyleBackColor = True
        '
        'chkS2
        '
        Me.chkS2.AutoSize = True
        Me.chkS2.Checked = True
        Me.chkS2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkS2.Location = New System.Drawing.Point(80, 27)
        Me.chkS2.Name = "chkS2"
        Me.chkS2.Size = New System.Drawing.Size(66, 17)
        Me.chkS2.TabIndex = 33
        Me.chkS2.Text = "Server 2"
        Me.chkS2.UseVisualStyleBackColor = True
        '
        'chkS7
        '
        Me.chkS7.AutoSize = True
        Me.chkS7.Location = New System.Drawing.Point(442, 27)
        Me.chkS7.Name = "chkS7"
        Me.chkS7.Size = New System.Drawing.Size(66, 17)
        Me.chkS7.TabIndex = 42
        Me.chkS7.Text = "Server 7"
        Me.chkS7.UseVisualStyleBackColor = True
        '
        'chkS3
        '
        Me.chkS3.AutoSize = True
        Me.chkS3.Checked = True
        Me.chkS3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkS3.Location = New System.Drawing.Point(154, 27)
        Me.chkS3.Name = "chkS3"
        Me.chkS3.Size = New System.Drawing.Size(66, 17)
        Me.chkS3.TabIndex = 33
        Me.chkS3.Text = "Server 3"
        Me.chkS3.UseVisualStyleBackColor = True
        '
        'chkS6
        '
        Me.chkS6.AutoSize = True
        Me.chkS6.Location = New System.Drawing.Point(368, 27)
        Me.chkS6.Name = "chkS6"
        Me.chkS6.Size = New System.Drawing.Size(66, 17)
        Me.chkS6.TabIndex = 39
        Me.chkS6.Text = "Server 6"
        Me.chkS6.UseVisualStyleBackColor = True
        '
        'chkS4
        '
        Me.chkS4.AutoSize = True
        Me.chkS4.Location = New System.Drawing.Point(226, 27)
        Me.chkS4.Name = "chkS4"
        Me.chkS4.Size = New System.Drawing.Size(66, 17)
        Me.chkS4.TabIndex = 33
        Me.chkS4.Text = "Server 4"
        Me.chkS4.UseVisualStyleBackColor = True
        '
        'chkS5
        '
        Me.chkS5.AutoSize = True
        Me.chkS5.Location = New System.Drawing.Point(296, 27)
        Me.chkS5.Name = "chkS5"
        Me.chkS5.Size = New System.Drawing.Size(66, 17)
        Me.chkS5.TabIndex = 40
        Me.chkS5.Text = "Server 5"
        Me.chkS5.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(401, 209)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(250, 87)
        Me.WebBrowser1.TabIndex = 42
        '
        'txtzeitbis
        '
        Me.txtzeitbis.Location = New System.Drawing.Point(367, 59)
        Me.txtzeitbis.Mask = "90:00"
        Me.txtzeitbis.Name = "txtzeitbis"
        Me.txtzeitbis.Size = New System.Drawing.Size(43, 20)
        Me.txtzeitbis.TabIndex = 38
        Me.txtzeitbis.Text = "2300"
        Me.txtzeitbis.ValidatingType = GetType(Date)
        '
        'txtzeitvon
        '
        Me.txtzeitvon.Location = New System.Drawing.Point(213, 59)
        Me.txtzeitvon.Mask = "90:00"
        Me.txtzeitvon.Name = "txtzeitvon"
        Me.txtzeitvon.Size = New System.Drawing.Size(43, 20)
        Me.txtzeitvon.TabIndex = 37
        Me.txtzeitvon.Text = "2000"
        Me.txtzeitvon.ValidatingType = GetType(Date)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(85, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "von Datum (yyyy-mm-dd)"
        '
        'txtdatumbis
        '
        Me.txtdatumbis.Location = New System.Drawing.Point(367, 29)
        Me.txtdatumbis.Mask = "0000-00-00"
        Me.txtdatumbis.Name = "txtdatumbis"
        Me.txtdatumbis.Size = New System.Drawing.Size(68, 20)
        Me.txtdatumbis.TabIndex = 36
        Me.txtdatumbis.Text = "20141211"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(302, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "bis Datum"
        '
        'txtdatumvon
        '
        Me.txtdatumvon.Location = New System.Drawing.Point(213, 29)
        Me.txtdatumvon.Mask = "0000-00-00"
        Me.txtdatumvon.Name = "txtdatumvon"
        Me.txtdatumvon.Size = New System.Drawing.Size(68, 20)
        Me.txtdatumvon.TabIndex = 35
        Me.txtdatumvon.Text = "20141211"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(121, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "von Zeit (hh:mm)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(302, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "bis Zeit"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(19, 304)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(601, 25)
        Me.Button6.TabIndex = 34
        Me.Button6.Text = "START AUSWERTUNG !"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'txtaddressstring
        '
        Me.txtaddressstring.Location = New System.Drawing.Point(411, 213)
        Me.txtaddressstring.Multiline = True
        Me.txtaddressstring.Name = "txtaddressstring"
        Me.txtaddressstring.Size = New System.Drawing.Size(211, 62)
        Me.txtaddressstring.TabIndex = 0
        Me.txtaddressstring.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtaddressstring.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(923, 164)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(164, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Runden (wird automatisch gefüllt)"
        Me.Label7.Visible = False
        '
        'txtRunden
        '
        Me.txtRunden.Enabled = False
        Me.txtRunden.Location = New System.Drawing.Point(1089, 291)
        Me.txtRunden.Name = "txtRunden"
        Me.txtRunden.Size = New System.Drawing.Size(29, 20)
        Me.txtRunden.TabIndex = 29
        Me.txtRunden.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btUpload)
        Me.GroupBox6.Controls.Add(Me.LinkLabel1)
        Me.GroupBox6.Controls.Add(Me.txtFTPOrdner)
        Me.GroupBox6.Controls.Add(Me.lblProgress)
        Me.GroupBox6.Controls.Add(Me.rbSerienevent)
        Me.GroupBox6.Controls.Add(Me.ProgressBar1)
        Me.GroupBox6.Controls.Add(Me.rbWochenevent)
        Me.GroupBox6.Controls.Add(Me.rbSpontan)
        Me.GroupBox6.Location = New System.Drawing.Point(19, 262)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(601, 77)
        Me.GroupBox6.TabIndex = 53
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "FTP Upload"
        '
        'btUpload
        '
        Me.btUpload.Location = New System.Drawing.Point(6, 44)
        Me.btUpload.Name = "btUpload"
        Me.btUpload.Size = New System.Drawing.Size(191, 22)
        Me.btUpload.TabIndex = 55
        Me.btUpload.Text = "FTP Upload starten"
        Me.btUpload.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(210, 21)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(59, 13)
        Me.LinkLabel1.TabIndex = 54
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'txtFTPOrdner
        '
        Me.txtFTPOrdner.Location = New System.Drawing.Point(288, 18)
        Me.txtFTPOrdner.Name = "txtFTPOrdner"
        Me.txtFTPOrdner.Size = New System.Drawing.Size(147, 20)
        Me.txtFTPOrdner.TabIndex = 53
        Me.txtFTPOrdner.Text = "Ordnername eingeben"
        Me.txtFTPOrdner.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(526, 49)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(63, 13)
        Me.lblProgress.TabIndex = 51
        Me.lblProgress.Text = "Upload in %"
        '
        'rbSerienevent
        '
        Me.rbSerienevent.AutoSize = True
        Me.rbSerienevent.Location = New System.Drawing.Point(441, 19)
        Me.rbSerienevent.Name = "rbSerienevent"
        Me.rbSerienevent.Size = New System.Drawing.Size(82, 17)
        Me.rbSerienevent.TabIndex = 2
        Me.rbSerienevent.Text = "Serienevent"
        Me.rbSerienevent.UseVisualStyleBackColor = True
        Me.rbSerienevent.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(213, 44)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(310, 22)
        Me.ProgressBar1.TabIndex = 50
        '
        'rbWochenevent
        '
        Me.rbWochenevent.AutoSize = True
        Me.rbWochenevent.Checked = True
        Me.rbWochenevent.Location = New System.Drawing.Point(6, 19)
        Me.rbWochenevent.Name = "rbWochenevent"
        Me.rbWochenevent.Size = New System.Drawing.Size(93, 17)
        Me.rbWochenevent.TabIndex = 1
        Me.rbWochenevent.TabStop = True
        Me.rbWochenevent.Text = "Wochenevent"
        Me.rbWochenevent.UseVisualStyleBackColor = True
        '
        'rbSpontan
        '
        Me.rbSpontan.AutoSize = True
        Me.rbSpontan.Location = New System.Drawing.Point(105, 19)
        Me.rbSpontan.Name = "rbSpontan"
        Me.rbSpontan.Size = New System.Drawing.Size(92, 17)
        Me.rbSpontan.TabIndex = 0
        Me.rbSpontan.Text = "Spontanevent"
        Me.rbSpontan.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabLapsFromLog)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Location = New System.Drawing.Point(12, 101)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1079, 525)
        Me.TabControl1.TabIndex = 5
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.DGVlapbylap)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1071, 499)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Lap by Lap"
        Me.TabPage4.ToolTipText = "Alle Rennrunden"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'DGVlapbylap
        '
        Me.DGVlapbylap.AllowUserToAddRows = False
        Me.DGVlapbylap.AllowUserToDeleteRows = False
        Me.DGVlapbylap.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVlapbylap.Location = New System.Drawing.Point(6, 6)
        Me.DGVlapbylap.Name = "DGVlapbylap"
        Me.DGVlapbylap.ReadOnly = True
        Me.DGVlapbylap.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGVlapbylap.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVlapbylap.Size = New System.Drawing.Size(1138, 506)
        Me.DGVlapbylap.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.DGVQualification)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(1071, 499)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Qualification"
        Me.TabPage5.ToolTipText = "Alle Qualifikationsrunden"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'DGVQualification
        '
        Me.DGVQualification.AllowUserToAddRows = False
        Me.DGVQualification.AllowUserToDeleteRows = False
        Me.DGVQualification.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVQualification.Location = New System.Drawing.Point(6, 9)
        Me.DGVQualification.Name = "DGVQualification"
        Me.DGVQualification.ReadOnly = True
        Me.DGVQualification.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGVQualification.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVQualification.Size = New System.Drawing.Size(1138, 506)
        Me.DGVQualification.TabIndex = 1
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.DGVGaps)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(1071, 499)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Gaps"
        Me.TabPage6.ToolTipText = "Noch nicht fertig"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'DGVGaps
        '
        Me.DGVGaps.AllowUserToAddRows = False
        Me.DGVGaps.AllowUserToDeleteRows = False
        Me.DGVGaps.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVGaps.Location = New System.Drawing.Point(6, 6)
        Me.DGVGaps.Name = "DGVGaps"
        Me.DGVGaps.ReadOnly = True
        Me.DGVGaps.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGVGaps.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVGaps.Size = New System.Drawing.Size(1119, 465)
        Me.DGVGaps.TabIndex = 2
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.DGVTraining)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(1071, 499)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Laps Training"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'DGVTraining
        '
        Me.DGVTraining.AllowUserToAddRows = False
        Me.DGVTraining.AllowUserToDeleteRows = False
        Me.DGVTraining.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVTraining.Location = New System.Drawing.Point(6, 6)
        Me.DGVTraining.Name = "DGVTraining"
        Me.DGVTraining.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DGVTraining.Size = New System.Drawing.Size(1078, 164)
        Me.DGVTraining.TabIndex = 13
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.pChart)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(1071, 499)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Graph Positions"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'pChart
        '
        Me.pChart.BackColor = System.Drawing.Color.Silver
        Me.pChart.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.HorizontalCenter
        Me.pChart.BackImageAlignment = System.Windows.Forms.DataVisualization.Charting.ChartImageAlignmentStyle.Top
        ChartArea1.Name = "ChartArea1"
        Me.pChart.ChartAreas.Add(ChartArea1)
        Legend1.Alignment = System.Drawing.StringAlignment.Center
        Legend1.DockedToChartArea = "ChartArea1"
        Legend1.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
        Legend1.IsDockedInsideChartArea = False
        Legend1.Name = "Legend1"
        Me.pChart.Legends.Add(Legend1)
        Me.pChart.Location = New System.Drawing.Point(6, 6)
        Me.pChart.Name = "pChart"
        Me.pChart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Bright
        Series3.ChartArea = "ChartArea1"
        Series3.Legend = "Legend1"
        Series3.Name = "Series1"
        Me.pChart.Series.Add(Series3)
        Me.pChart.Size = New System.Drawing.Size(1102, 459)
        Me.pChart.TabIndex = 2
        Me.pChart.Text = "Chart1"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.gChart)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1071, 499)
        Me.TabPage1.TabIndex = 8
        Me.TabPage1.Text = "Graph Gaps"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'gChart
        '
        Me.gChart.BackColor = System.Drawing.Color.Silver
        Me.gChart.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.HorizontalCenter
        Me.gChart.BackImageAlignment = System.Windows.Forms.DataVisualization.Charting.ChartImageAlignmentStyle.Top
        ChartArea2.Name = "ChartArea1"
        Me.gChart.ChartAreas.Add(ChartArea2)
        Legend2.Alignment = System.Drawing.StringAlignment.Center
        Legend2.DockedToChartArea = "ChartArea1"
        Legend2.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
        Legend2.IsDockedInsideChartArea = False
        Legend2.Name = "Legend1"
        Me.gChart.Legends.Add(Legend2)
        Me.gChart.Location = New System.Drawing.Point(6, 6)
        Me.gChart.Name = "gChart"
        Me.gChart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Bright
        Series4.ChartArea = "ChartArea1"
        Series4.Legend = "Legend1"
        Series4.Name = "Series1"
        Me.gChart.Series.Add(Series4)
        Me.gChart.Size = New System.Drawing.Size(1102, 459)
        Me.gChart.TabIndex = 3
        Me.gChart.Text = "Chart1"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Button12)
        Me.TabPage9.Controls.Add(Me.ListBox1)
        Me.TabPage9.Controls.Add(Me.Label2)
        Me.TabPage9.Controls.Add(Me.GroupBox6)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(1071, 499)
        Me.TabPage9.TabIndex = 9
        Me.TabPage9.Text = "FTP Upload"
        Me.TabPage9.ToolTipText = "Hier alle Dateien markieren, die zum FTP Server hochgeladen werden sollen"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(767, 250)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(120, 21)
        Me.Button12.TabIndex = 59
        Me.Button12.Text = "Refresh List"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.ColumnWidth = 300
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.Location = New System.Drawing.Point(19, 33)
        Me.ListBox1.MultiColumn = True
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(869, 212)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 58
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Dateien zum Upload markieren"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator2, Me.TSLogLesen, Me.ToolStripSeparator1, Me.TSAnalyseStart, Me.ToolStripSeparator4, Me.TSClearAll, Me.ToolStripSeparator3, Me.ToolStripButton2, Me.ToolStripButton3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(994, 25)
        Me.ToolStrip1.TabIndex = 31
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(111, 22)
        Me.ToolStripButton1.Text = "Logdatei öffnen"
        Me.ToolStripButton1.ToolTipText = "Eine gespeicherte Logdatei öffnen!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wenn Schaltfläche nicht aktiv ist Toggle " & _
            "'Komplett automatisch' gesetzt!"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'TSLogLesen
        '
        Me.TSLogLesen.Image = CType(resources.GetObject("TSLogLesen.Image"), System.Drawing.Image)
        Me.TSLogLesen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSLogLesen.Name = "TSLogLesen"
        Me.TSLogLesen.Size = New System.Drawing.Size(103, 22)
        Me.TSLogLesen.Text = "Logdatei lesen"
        Me.TSLogLesen.ToolTipText = "Logdatei lesen! " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wenn Schaltfläche nicht aktiv ist Toggle 'Komplett automatisch' gesetzt!"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TSAnalyseStart
        '
        Me.TSAnalyseStart.Image = CType(resources.GetObject("TSAnalyseStart.Image"), System.Drawing.Image)
        Me.TSAnalyseStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSAnalyseStart.Name = "TSAnalyseStart"
        Me.TSAnalyseStart.Size = New System.Drawing.Size(95, 22)
        Me.TSAnalyseStart.Text = "Analyse Start"
        Me.TSAnalyseStart.ToolTipText = "Startet die Analyse, wenn im Register 'Laps' Runden aufgezeichnet sind!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wenn Schaltfläc" & _
            "he nicht aktiv ist Toggle 'Komplett automatisch' gesetzt!"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'TSClearAll
        '
        Me.TSClearAll.Image = CType(resources.GetObject("TSClearAll.Image"), System.Drawing.Image)
        Me.TSClearAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSClearAll.Name = "TSClearAll"
        Me.TSClearAll.Size = New System.Drawing.Size(143, 22)
        Me.TSClearAll.Text = "Tabellen zurücksetzen"
        Me.TSClearAll.ToolTipText = "Tabellen werden auf 0 gestellt, Analyse muss anschließend ausgeführt werden!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wenn Schalt" & _
            "fläche nicht aktiv ist Toggle 'Komplett automatisch' gesetzt!"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(165, 22)
        Me.ToolStripButton2.Text = "HTML Gesamtauswertung"
        Me.ToolStripButton2.ToolTipText = "HTML wird für das im Register 'Result Gesamt"" gewählte Ergebnis erstellt (Gesamta" & _
            "uswertung oder selektierter Server)"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(134, 22)
        Me.ToolStripButton3.Text = "HTML für alle Server"
        Me.ToolStripButton3.ToolTipText = "HTML wird für ALLE benutzten Server und für die Gesamtauswertung erstellt "
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TT1
        '
        Me.TT1.AutomaticDelay = 200
        Me.TT1.AutoPopDelay = 10000
        Me.TT1.InitialDelay = 200
        Me.TT1.IsBalloon = True
        Me.TT1.ReshowDelay = 40
        Me.TT1.ShowAlways = True
        '
        'frmAssettoMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 764)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmAssettoMain"
        Me.Text = "ZENMETOR Event Analyzer"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DGVResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabLapsFromLog.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DGVq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        CType(Me.DGVlapbylap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.DGVQualification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        CType(Me.DGVGaps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        CType(Me.DGVTraining, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        CType(Me.pChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        CType(Me.gChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
