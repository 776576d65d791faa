Imports TORTERIO

Partial Class ucKostenanzeige
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle59 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle60 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle61 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle63 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle64 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbLiegenschaft = New System.Windows.Forms.ComboBox()
        Me.cmdReload = New System.Windows.Forms.Button()
        Me.tbjahrVon = New System.Windows.Forms.NumericUpDown()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabUebersicht = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgSummeEnergie = New TORTERIO.TORTERIO_DataGridView()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.dgSummeAbfall = New TORTERIO.TORTERIO_DataGridView()
        Me.dgSummeProzess = New TORTERIO.TORTERIO_DataGridView()
        Me.dgSummeProjekt = New TORTERIO.TORTERIO_DataGridView()
        Me.dgSummeRechnung = New TORTERIO.TORTERIO_DataGridView()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tbKostenAuftragSumme = New System.Windows.Forms.Label()
        Me.TabEnergie = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgEnerigeKostenProM2 = New TORTERIO.TORTERIO_DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.dgEnergieanzeige = New TORTERIO.TORTERIO_DataGridView()
        Me.dgEnergieAnzeigeENART = New TORTERIO.TORTERIO_DataGridView()
        Me.ChartEnergie = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ChartEnergieArt = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.dgEnergiekostenjem2ENart = New TORTERIO.TORTERIO_DataGridView()
        Me.tabAbfall = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgAbfallmanagement = New TORTERIO.TORTERIO_DataGridView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dgAbfallmanagementAbnehmer = New TORTERIO.TORTERIO_DataGridView()
        Me.tabProzess = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dgprozessdokumente = New TORTERIO.TORTERIO_DataGridView()
        Me.dgprozesseLieg = New TORTERIO.TORTERIO_DataGridView()
        Me.tabProjektmanagement = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgProjekt = New TORTERIO.TORTERIO_DataGridView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tabRechnung = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgRechnungen = New TORTERIO.TORTERIO_DataGridView()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabMiete = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgMieteAreal = New TORTERIO.TORTERIO_DataGridView()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lbM2Ges = New System.Windows.Forms.Label()
        Me.lbM2Vermietet = New System.Windows.Forms.Label()
        Me.lbM2VermietetKosten = New System.Windows.Forms.Label()
        Me.lbM2NichtVermietet = New System.Windows.Forms.Label()
        Me.lbM2NichtVermietetKosten = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbJahrBIs = New System.Windows.Forms.NumericUpDown()
        CType(Me.tbjahrVon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabUebersicht.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.dgSummeEnergie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSummeAbfall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSummeProzess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSummeProjekt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSummeRechnung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEnergie.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.dgEnerigeKostenProM2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgEnergieanzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgEnergieAnzeigeENART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartEnergie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartEnergieArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgEnergiekostenjem2ENart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAbfall.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.dgAbfallmanagement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgAbfallmanagementAbnehmer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProzess.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        CType(Me.dgprozessdokumente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgprozesseLieg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProjektmanagement.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        CType(Me.dgProjekt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRechnung.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        CType(Me.dgRechnungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabMiete.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgMieteAreal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.tbJahrBIs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(929, 787)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Liegenschaftsauswahl"
        '
        'cbLiegenschaft
        '
        Me.cbLiegenschaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLiegenschaft.FormattingEnabled = True
        Me.cbLiegenschaft.Location = New System.Drawing.Point(121, 3)
        Me.cbLiegenschaft.Name = "cbLiegenschaft"
        Me.cbLiegenschaft.Size = New System.Drawing.Size(377, 21)
        Me.cbLiegenschaft.TabIndex = 1
        '
        'cmdReload
        '
        Me.cmdReload.Location = New System.Drawing.Point(228, 3)
        Me.cmdReload.Name = "cmdReload"
        Me.cmdReload.Size = New System.Drawing.Size(75, 22)
        Me.cmdReload.TabIndex = 2
        Me.cmdReload.Text = "neu laden"
        Me.cmdReload.UseVisualStyleBackColor = True
        '
        'tbjahrVon
        '
        Me.tbjahrVon.Location = New System.Drawing.Point(57, 3)
        Me.tbjahrVon.Maximum = New Decimal(New Integer() {2020, 0, 0, 0})
        Me.tbjahrVon.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.tbjahrVon.Name = "tbjahrVon"
        Me.tbjahrVon.Size = New System.Drawing.Size(55, 20)
        Me.tbjahrVon.TabIndex = 17
        Me.tbjahrVon.Value = New Decimal(New Integer() {2012, 0, 0, 0})
        '
        'TabControl1
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.TabControl1, 2)
        Me.TabControl1.Controls.Add(Me.TabUebersicht)
        Me.TabControl1.Controls.Add(Me.TabEnergie)
        Me.TabControl1.Controls.Add(Me.tabAbfall)
        Me.TabControl1.Controls.Add(Me.tabProzess)
        Me.TabControl1.Controls.Add(Me.tabProjektmanagement)
        Me.TabControl1.Controls.Add(Me.tabRechnung)
        Me.TabControl1.Controls.Add(Me.TabMiete)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1001, 739)
        Me.TabControl1.TabIndex = 1
        '
        'TabUebersicht
        '
        Me.TabUebersicht.Controls.Add(Me.TableLayoutPanel2)
        Me.TabUebersicht.Location = New System.Drawing.Point(4, 22)
        Me.TabUebersicht.Name = "TabUebersicht"
        Me.TabUebersicht.Padding = New System.Windows.Forms.Padding(3)
        Me.TabUebersicht.Size = New System.Drawing.Size(993, 713)
        Me.TabUebersicht.TabIndex = 1
        Me.TabUebersicht.Text = "Übersicht"
        Me.TabUebersicht.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.dgSummeEnergie, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label14, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label15, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label16, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.dgSummeAbfall, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.dgSummeProzess, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.dgSummeProjekt, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.dgSummeRechnung, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label19, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.tbKostenAuftragSumme, 1, 5)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 7
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(987, 707)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'dgSummeEnergie
        '
        Me.dgSummeEnergie.AllowUserToAddRows = False
        Me.dgSummeEnergie.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Cornsilk
        Me.dgSummeEnergie.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSummeEnergie.BackgroundColor = System.Drawing.Color.White
        Me.dgSummeEnergie.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeEnergie.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSummeEnergie.EnableHeadersVisualStyles = False
        Me.dgSummeEnergie.Location = New System.Drawing.Point(120, 0)
        Me.dgSummeEnergie.Margin = New System.Windows.Forms.Padding(0)
        Me.dgSummeEnergie.MultiSelect = False
        Me.dgSummeEnergie.Name = "dgSummeEnergie"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeEnergie.RowHeadersWidth = 25
        Me.dgSummeEnergie.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSummeEnergie.ShowEditingIcon = False
        Me.dgSummeEnergie.Size = New System.Drawing.Size(734, 70)
        Me.dgSummeEnergie.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 5)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Energiemanagement"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 75)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Abfallmanagement"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 145)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Prozessdokumente"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 215)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(101, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Projektmanagement"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(3, 285)
        Me.Label16.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(114, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Rechnungsverwaltung"
        '
        'dgSummeAbfall
        '
        Me.dgSummeAbfall.AllowUserToAddRows = False
        Me.dgSummeAbfall.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Cornsilk
        Me.dgSummeAbfall.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSummeAbfall.BackgroundColor = System.Drawing.Color.White
        Me.dgSummeAbfall.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeAbfall.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSummeAbfall.EnableHeadersVisualStyles = False
        Me.dgSummeAbfall.Location = New System.Drawing.Point(120, 70)
        Me.dgSummeAbfall.Margin = New System.Windows.Forms.Padding(0)
        Me.dgSummeAbfall.MultiSelect = False
        Me.dgSummeAbfall.Name = "dgSummeAbfall"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeAbfall.RowHeadersWidth = 25
        Me.dgSummeAbfall.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSummeAbfall.ShowEditingIcon = False
        Me.dgSummeAbfall.Size = New System.Drawing.Size(734, 70)
        Me.dgSummeAbfall.TabIndex = 17
        '
        'dgSummeProzess
        '
        Me.dgSummeProzess.AllowUserToAddRows = False
        Me.dgSummeProzess.AllowUserToDeleteRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Cornsilk
        Me.dgSummeProzess.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSummeProzess.BackgroundColor = System.Drawing.Color.White
        Me.dgSummeProzess.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeProzess.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSummeProzess.EnableHeadersVisualStyles = False
        Me.dgSummeProzess.Location = New System.Drawing.Point(120, 140)
        Me.dgSummeProzess.Margin = New System.Windows.Forms.Padding(0)
        Me.dgSummeProzess.MultiSelect = False
        Me.dgSummeProzess.Name = "dgSummeProzess"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeProzess.RowHeadersWidth = 25
        Me.dgSummeProzess.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSummeProzess.ShowEditingIcon = False
        Me.dgSummeProzess.Size = New System.Drawing.Size(734, 70)
        Me.dgSummeProzess.TabIndex = 17
        '
        'dgSummeProjekt
        '
        Me.dgSummeProjekt.AllowUserToAddRows = False
        Me.dgSummeProjekt.AllowUserToDeleteRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Cornsilk
        Me.dgSummeProjekt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSummeProjekt.BackgroundColor = System.Drawing.Color.White
        Me.dgSummeProjekt.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeProjekt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSummeProjekt.EnableHeadersVisualStyles = False
        Me.dgSummeProjekt.Location = New System.Drawing.Point(120, 210)
        Me.dgSummeProjekt.Margin = New System.Windows.Forms.Padding(0)
        Me.dgSummeProjekt.MultiSelect = False
        Me.dgSummeProjekt.Name = "dgSummeProjekt"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeProjekt.RowHeadersWidth = 25
        Me.dgSummeProjekt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSummeProjekt.ShowEditingIcon = False
        Me.dgSummeProjekt.Size = New System.Drawing.Size(734, 70)
        Me.dgSummeProjekt.TabIndex = 17
        '
        'dgSummeRechnung
        '
        Me.dgSummeRechnung.AllowUserToAddRows = False
        Me.dgSummeRechnung.AllowUserToDeleteRows = False
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.Cornsilk
        Me.dgSummeRechnung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSummeRechnung.BackgroundColor = System.Drawing.Color.White
        Me.dgSummeRechnung.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeRechnung.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSummeRechnung.EnableHeadersVisualStyles = False
        Me.dgSummeRechnung.Location = New System.Drawing.Point(120, 280)
        Me.dgSummeRechnung.Margin = New System.Windows.Forms.Padding(0)
        Me.dgSummeRechnung.MultiSelect = False
        Me.dgSummeRechnung.Name = "dgSummeRechnung"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSummeRechnung.RowHeadersWidth = 25
        Me.dgSummeRechnung.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSummeRechnung.ShowEditingIcon = False
        Me.dgSummeRechnung.Size = New System.Drawing.Size(734, 70)
        Me.dgSummeRechnung.TabIndex = 17
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 355)
        Me.Label19.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(98, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Auftragsverwaltung"
        '
        'tbKostenAuftragSumme
        '
        Me.tbKostenAuftragSumme.AutoSize = True
        Me.tbKostenAuftragSumme.Location = New System.Drawing.Point(123, 353)
        Me.tbKostenAuftragSumme.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.tbKostenAuftragSumme.Name = "tbKostenAuftragSumme"
        Me.tbKostenAuftragSumme.Size = New System.Drawing.Size(45, 13)
        Me.tbKostenAuftragSumme.TabIndex = 18
        Me.tbKostenAuftragSumme.Text = "Label20"
        '
        'TabEnergie
        '
        Me.TabEnergie.Controls.Add(Me.TableLayoutPanel4)
        Me.TabEnergie.Location = New System.Drawing.Point(4, 22)
        Me.TabEnergie.Name = "TabEnergie"
        Me.TabEnergie.Padding = New System.Windows.Forms.Padding(3)
        Me.TabEnergie.Size = New System.Drawing.Size(993, 713)
        Me.TabEnergie.TabIndex = 2
        Me.TabEnergie.Text = "Energiemanagement"
        Me.TabEnergie.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 129.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 252.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.dgEnerigeKostenProM2, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label17, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.dgEnergieanzeige, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.dgEnergieAnzeigeENART, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.ChartEnergie, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.ChartEnergieArt, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label18, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.dgEnergiekostenjem2ENart, 1, 3)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 5
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(987, 707)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'dgEnerigeKostenProM2
        '
        Me.dgEnerigeKostenProM2.AllowUserToAddRows = False
        Me.dgEnerigeKostenProM2.AllowUserToDeleteRows = False
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.Cornsilk
        Me.dgEnerigeKostenProM2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgEnerigeKostenProM2.BackgroundColor = System.Drawing.Color.White
        Me.dgEnerigeKostenProM2.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEnerigeKostenProM2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgEnerigeKostenProM2.EnableHeadersVisualStyles = False
        Me.dgEnerigeKostenProM2.Location = New System.Drawing.Point(129, 300)
        Me.dgEnerigeKostenProM2.Margin = New System.Windows.Forms.Padding(0)
        Me.dgEnerigeKostenProM2.MultiSelect = False
        Me.dgEnerigeKostenProM2.Name = "dgEnerigeKostenProM2"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEnerigeKostenProM2.RowHeadersWidth = 25
        Me.dgEnerigeKostenProM2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgEnerigeKostenProM2.ShowEditingIcon = False
        Me.dgEnerigeKostenProM2.Size = New System.Drawing.Size(606, 150)
        Me.dgEnerigeKostenProM2.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 153)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 26)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Energiemanagement nach en_art"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(3, 3)
        Me.Label17.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(104, 13)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "Energiemanagement"
        '
        'dgEnergieanzeige
        '
        Me.dgEnergieanzeige.AllowUserToAddRows = False
        Me.dgEnergieanzeige.AllowUserToDeleteRows = False
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.Cornsilk
        Me.dgEnergieanzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgEnergieanzeige.BackgroundColor = System.Drawing.Color.White
        Me.dgEnergieanzeige.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEnergieanzeige.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgEnergieanzeige.EnableHeadersVisualStyles = False
        Me.dgEnergieanzeige.Location = New System.Drawing.Point(129, 0)
        Me.dgEnergieanzeige.Margin = New System.Windows.Forms.Padding(0)
        Me.dgEnergieanzeige.MultiSelect = False
        Me.dgEnergieanzeige.Name = "dgEnergieanzeige"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEnergieanzeige.RowHeadersWidth = 25
        Me.dgEnergieanzeige.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgEnergieanzeige.ShowEditingIcon = False
        Me.dgEnergieanzeige.Size = New System.Drawing.Size(606, 150)
        Me.dgEnergieanzeige.TabIndex = 17
        '
        'dgEnergieAnzeigeENART
        '
        Me.dgEnergieAnzeigeENART.AllowUserToAddRows = False
        Me.dgEnergieAnzeigeENART.AllowUserToDeleteRows = False
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.Cornsilk
        Me.dgEnergieAnzeigeENART.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgEnergieAnzeigeENART.BackgroundColor = System.Drawing.Color.White
        Me.dgEnergieAnzeigeENART.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEnergieAnzeigeENART.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgEnergieAnzeigeENART.EnableHeadersVisualStyles = False
        Me.dgEnergieAnzeigeENART.Location = New System.Drawing.Point(129, 150)
        Me.dgEnergieAnzeigeENART.Margin = New System.Windows.Forms.Padding(0)
        Me.dgEnergieAnzeigeENART.MultiSelect = False
        Me.dgEnergieAnzeigeENART.Name = "dgEnergieAnzeigeENART"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEnergieAnzeigeENART.RowHeadersWidth = 25
        Me.dgEnergieAnzeigeENART.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgEnergieAnzeigeENART.ShowEditingIcon = False
        Me.dgEnergieAnzeigeENART.Size = New System.Drawing.Size(606, 150)
        Me.dgEnergieAnzeigeENART.TabIndex = 26
        '
        'ChartEnergie
        '
        ChartArea1.Name = "ChartArea1"
        Me.ChartEnergie.ChartAreas.Add(ChartArea1)
        Me.ChartEnergie.Dock = System.Windows.Forms.DockStyle.Fill
        Legend1.Name = "Legend1"
        Me.ChartEnergie.Legends.Add(Legend1)
        Me.ChartEnergie.Location = New System.Drawing.Point(738, 3)
        Me.ChartEnergie.Name = "ChartEnergie"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.ChartEnergie.Series.Add(Series1)
        Me.ChartEnergie.Size = New System.Drawing.Size(246, 144)
        Me.ChartEnergie.TabIndex = 24
        Me.ChartEnergie.Text = "Chart1"
        '
        'ChartEnergieArt
        '
        ChartArea2.Name = "ChartArea1"
        Me.ChartEnergieArt.ChartAreas.Add(ChartArea2)
        Me.ChartEnergieArt.Dock = System.Windows.Forms.DockStyle.Fill
        Legend2.Name = "Legend1"
        Me.ChartEnergieArt.Legends.Add(Legend2)
        Me.ChartEnergieArt.Location = New System.Drawing.Point(738, 153)
        Me.ChartEnergieArt.Name = "ChartEnergieArt"
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Me.ChartEnergieArt.Series.Add(Series2)
        Me.ChartEnergieArt.Size = New System.Drawing.Size(246, 144)
        Me.ChartEnergieArt.TabIndex = 27
        Me.ChartEnergieArt.Text = "Chart1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 303)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 26)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Energiemanagement Kosten pro m2"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(3, 453)
        Me.Label18.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(107, 39)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "Energiemanagement Kosten pro m2(nach EN_ART)"
        '
        'dgEnergiekostenjem2ENart
        '
        Me.dgEnergiekostenjem2ENart.AllowUserToAddRows = False
        Me.dgEnergiekostenjem2ENart.AllowUserToDeleteRows = False
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.Cornsilk
        Me.dgEnergiekostenjem2ENart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgEnergiekostenjem2ENart.BackgroundColor = System.Drawing.Color.White
        Me.dgEnergiekostenjem2ENart.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle34.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle34.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle34.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEnergiekostenjem2ENart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle35.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgEnergiekostenjem2ENart.EnableHeadersVisualStyles = False
        Me.dgEnergiekostenjem2ENart.Location = New System.Drawing.Point(129, 450)
        Me.dgEnergiekostenjem2ENart.Margin = New System.Windows.Forms.Padding(0)
        Me.dgEnergiekostenjem2ENart.MultiSelect = False
        Me.dgEnergiekostenjem2ENart.Name = "dgEnergiekostenjem2ENart"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle36.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEnergiekostenjem2ENart.RowHeadersWidth = 25
        Me.dgEnergiekostenjem2ENart.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgEnergiekostenjem2ENart.ShowEditingIcon = False
        Me.dgEnergiekostenjem2ENart.Size = New System.Drawing.Size(606, 150)
        Me.dgEnergiekostenjem2ENart.TabIndex = 29
        '
        'tabAbfall
        '
        Me.tabAbfall.Controls.Add(Me.TableLayoutPanel5)
        Me.tabAbfall.Location = New System.Drawing.Point(4, 22)
        Me.tabAbfall.Name = "tabAbfall"
        Me.tabAbfall.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAbfall.Size = New System.Drawing.Size(993, 713)
        Me.tabAbfall.TabIndex = 3
        Me.tabAbfall.Text = "Abfallmanagement"
        Me.tabAbfall.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 185.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.dgAbfallmanagement, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.dgAbfallmanagementAbnehmer, 1, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 3
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(987, 707)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 3)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Abfallmanagement"
        '
        'dgAbfallmanagement
        '
        Me.dgAbfallmanagement.AllowUserToAddRows = False
        Me.dgAbfallmanagement.AllowUserToDeleteRows = False
        DataGridViewCellStyle37.BackColor = System.Drawing.Color.Cornsilk
        Me.dgAbfallmanagement.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAbfallmanagement.BackgroundColor = System.Drawing.Color.White
        Me.dgAbfallmanagement.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle38.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle38.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle38.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle38.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle38.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAbfallmanagement.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle39.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle39.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle39.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle39.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle39.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAbfallmanagement.EnableHeadersVisualStyles = False
        Me.dgAbfallmanagement.Location = New System.Drawing.Point(120, 0)
        Me.dgAbfallmanagement.Margin = New System.Windows.Forms.Padding(0)
        Me.dgAbfallmanagement.MultiSelect = False
        Me.dgAbfallmanagement.Name = "dgAbfallmanagement"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle40.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle40.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle40.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle40.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle40.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAbfallmanagement.RowHeadersWidth = 25
        Me.dgAbfallmanagement.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgAbfallmanagement.ShowEditingIcon = False
        Me.dgAbfallmanagement.Size = New System.Drawing.Size(682, 140)
        Me.dgAbfallmanagement.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 143)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 26)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Abfallmanagement nach abnehmer"
        '
        'dgAbfallmanagementAbnehmer
        '
        Me.dgAbfallmanagementAbnehmer.AllowUserToAddRows = False
        Me.dgAbfallmanagementAbnehmer.AllowUserToDeleteRows = False
        DataGridViewCellStyle41.BackColor = System.Drawing.Color.Cornsilk
        Me.dgAbfallmanagementAbnehmer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAbfallmanagementAbnehmer.BackgroundColor = System.Drawing.Color.White
        Me.dgAbfallmanagementAbnehmer.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle42.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle42.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle42.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle42.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAbfallmanagementAbnehmer.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle43.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle43.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle43.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle43.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAbfallmanagementAbnehmer.EnableHeadersVisualStyles = False
        Me.dgAbfallmanagementAbnehmer.Location = New System.Drawing.Point(120, 140)
        Me.dgAbfallmanagementAbnehmer.Margin = New System.Windows.Forms.Padding(0)
        Me.dgAbfallmanagementAbnehmer.MultiSelect = False
        Me.dgAbfallmanagementAbnehmer.Name = "dgAbfallmanagementAbnehmer"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle44.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle44.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle44.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle44.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle44.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAbfallmanagementAbnehmer.RowHeadersWidth = 25
        Me.dgAbfallmanagementAbnehmer.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgAbfallmanagementAbnehmer.ShowEditingIcon = False
        Me.dgAbfallmanagementAbnehmer.Size = New System.Drawing.Size(682, 140)
        Me.dgAbfallmanagementAbnehmer.TabIndex = 23
        '
        'tabProzess
        '
        Me.tabProzess.Controls.Add(Me.TableLayoutPanel6)
        Me.tabProzess.Location = New System.Drawing.Point(4, 22)
        Me.tabProzess.Name = "tabProzess"
        Me.tabProzess.Size = New System.Drawing.Size(993, 713)
        Me.tabProzess.TabIndex = 4
        Me.tabProzess.Text = "Prozessdokumente"
        Me.tabProzess.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.33195!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 79.66805!))
        Me.TableLayoutPanel6.Controls.Add(Me.Label8, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.dgprozessdokumente, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.dgprozesseLieg, 1, 1)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 2
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(993, 713)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 359)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(139, 39)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Prozessdokumente " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "alle gültigen(laufzeit bis) mit liegenschafts" &
    "einschränkung"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 3)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(148, 39)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Prozessdokumente " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "alle gültigen(laufzeit bis) ohne liegenschaft" &
    "seinschränkung"
        '
        'dgprozessdokumente
        '
        Me.dgprozessdokumente.AllowUserToAddRows = False
        Me.dgprozessdokumente.AllowUserToDeleteRows = False
        DataGridViewCellStyle45.BackColor = System.Drawing.Color.Cornsilk
        Me.dgprozessdokumente.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgprozessdokumente.BackgroundColor = System.Drawing.Color.White
        Me.dgprozessdokumente.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle46.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle46.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle46.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle46.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle46.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgprozessdokumente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle47.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle47.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle47.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgprozessdokumente.EnableHeadersVisualStyles = False
        Me.dgprozessdokumente.Location = New System.Drawing.Point(201, 0)
        Me.dgprozessdokumente.Margin = New System.Windows.Forms.Padding(0)
        Me.dgprozessdokumente.MultiSelect = False
        Me.dgprozessdokumente.Name = "dgprozessdokumente"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle48.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle48.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle48.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle48.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle48.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgprozessdokumente.RowHeadersWidth = 25
        Me.dgprozessdokumente.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgprozessdokumente.ShowEditingIcon = False
        Me.dgprozessdokumente.Size = New System.Drawing.Size(792, 356)
        Me.dgprozessdokumente.TabIndex = 20
        '
        'dgprozesseLieg
        '
        Me.dgprozesseLieg.AllowUserToAddRows = False
        Me.dgprozesseLieg.AllowUserToDeleteRows = False
        DataGridViewCellStyle49.BackColor = System.Drawing.Color.Cornsilk
        Me.dgprozesseLieg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgprozesseLieg.BackgroundColor = System.Drawing.Color.White
        Me.dgprozesseLieg.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle50.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle50.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle50.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle50.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle50.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgprozesseLieg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle51.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle51.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle51.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle51.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle51.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgprozesseLieg.EnableHeadersVisualStyles = False
        Me.dgprozesseLieg.Location = New System.Drawing.Point(201, 356)
        Me.dgprozesseLieg.Margin = New System.Windows.Forms.Padding(0)
        Me.dgprozesseLieg.MultiSelect = False
        Me.dgprozesseLieg.Name = "dgprozesseLieg"
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle52.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle52.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle52.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle52.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle52.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgprozesseLieg.RowHeadersWidth = 25
        Me.dgprozesseLieg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgprozesseLieg.ShowEditingIcon = False
        Me.dgprozesseLieg.Size = New System.Drawing.Size(792, 357)
        Me.dgprozesseLieg.TabIndex = 23
        '
        'tabProjektmanagement
        '
        Me.tabProjektmanagement.Controls.Add(Me.TableLayoutPanel7)
        Me.tabProjektmanagement.Location = New System.Drawing.Point(4, 22)
        Me.tabProjektmanagement.Name = "tabProjektmanagement"
        Me.tabProjektmanagement.Size = New System.Drawing.Size(993, 713)
        Me.tabProjektmanagement.TabIndex = 5
        Me.tabProjektmanagement.Text = "Projektmanagement"
        Me.tabProjektmanagement.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.95989!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 77.04011!))
        Me.TableLayoutPanel7.Controls.Add(Me.dgProjekt, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 2
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(993, 713)
        Me.TableLayoutPanel7.TabIndex = 23
        '
        'dgProjekt
        '
        Me.dgProjekt.AllowUserToAddRows = False
        Me.dgProjekt.AllowUserToDeleteRows = False
        DataGridViewCellStyle53.BackColor = System.Drawing.Color.Cornsilk
        Me.dgProjekt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgProjekt.BackgroundColor = System.Drawing.Color.White
        Me.dgProjekt.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle54.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle54.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle54.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle54.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle54.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgProjekt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle55.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle55.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle55.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle55.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle55.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle55.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgProjekt.EnableHeadersVisualStyles = False
        Me.dgProjekt.Location = New System.Drawing.Point(227, 0)
        Me.dgProjekt.Margin = New System.Windows.Forms.Padding(0)
        Me.dgProjekt.MultiSelect = False
        Me.dgProjekt.Name = "dgProjekt"
        DataGridViewCellStyle56.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle56.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle56.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle56.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle56.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle56.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgProjekt.RowHeadersWidth = 25
        Me.dgProjekt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgProjekt.ShowEditingIcon = False
        Me.dgProjekt.Size = New System.Drawing.Size(766, 356)
        Me.dgProjekt.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 3)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(198, 26)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Projektmanagement alle kosten zu einer liegenschaft für ein eingestelltes jahr"
        '
        'tabRechnung
        '
        Me.tabRechnung.Controls.Add(Me.TableLayoutPanel8)
        Me.tabRechnung.Location = New System.Drawing.Point(4, 22)
        Me.tabRechnung.Name = "tabRechnung"
        Me.tabRechnung.Size = New System.Drawing.Size(993, 713)
        Me.tabRechnung.TabIndex = 6
        Me.tabRechnung.Text = "Rechnungsverwaltung"
        Me.tabRechnung.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.dgRechnungen, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label9, 0, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 2
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(993, 713)
        Me.TableLayoutPanel8.TabIndex = 23
        '
        'dgRechnungen
        '
        Me.dgRechnungen.AllowUserToAddRows = False
        Me.dgRechnungen.AllowUserToDeleteRows = False
        DataGridViewCellStyle57.BackColor = System.Drawing.Color.Cornsilk
        Me.dgRechnungen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRechnungen.BackgroundColor = System.Drawing.Color.White
        Me.dgRechnungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle58.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle58.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle58.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle58.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle58.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle58.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgRechnungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle59.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle59.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle59.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle59.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle59.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgRechnungen.EnableHeadersVisualStyles = False
        Me.dgRechnungen.Location = New System.Drawing.Point(496, 0)
        Me.dgRechnungen.Margin = New System.Windows.Forms.Padding(0)
        Me.dgRechnungen.MultiSelect = False
        Me.dgRechnungen.Name = "dgRechnungen"
        DataGridViewCellStyle60.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle60.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle60.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle60.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle60.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle60.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgRechnungen.RowHeadersWidth = 25
        Me.dgRechnungen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgRechnungen.ShowEditingIcon = False
        Me.dgRechnungen.Size = New System.Drawing.Size(497, 356)
        Me.dgRechnungen.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 3)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(412, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Rechnungsverwaltung alle bruttobeträge zu einer liegenschaft für ein eingestellt" &
    "es jahr"
        '
        'TabMiete
        '
        Me.TabMiete.Controls.Add(Me.TableLayoutPanel1)
        Me.TabMiete.Location = New System.Drawing.Point(4, 22)
        Me.TabMiete.Name = "TabMiete"
        Me.TabMiete.Size = New System.Drawing.Size(993, 713)
        Me.TabMiete.TabIndex = 7
        Me.TabMiete.Text = "Mietflächenmanagement"
        Me.TabMiete.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 268.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgMieteAreal, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label25, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label20, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label21, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label22, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label23, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label24, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lbM2Ges, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbM2Vermietet, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbM2VermietetKosten, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbM2NichtVermietet, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lbM2NichtVermietetKosten, 1, 5)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 181.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(993, 713)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'dgMieteAreal
        '
        Me.dgMieteAreal.AllowUserToAddRows = False
        Me.dgMieteAreal.AllowUserToDeleteRows = False
        DataGridViewCellStyle61.BackColor = System.Drawing.Color.Cornsilk
        Me.dgMieteAreal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMieteAreal.BackgroundColor = System.Drawing.Color.White
        Me.dgMieteAreal.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle62.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle62.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle62.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle62.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle62.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMieteAreal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle63.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle63.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle63.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle63.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle63.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMieteAreal.EnableHeadersVisualStyles = False
        Me.dgMieteAreal.Location = New System.Drawing.Point(268, 35)
        Me.dgMieteAreal.Margin = New System.Windows.Forms.Padding(0)
        Me.dgMieteAreal.MultiSelect = False
        Me.dgMieteAreal.Name = "dgMieteAreal"
        DataGridViewCellStyle64.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle64.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle64.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle64.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle64.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle64.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMieteAreal.RowHeadersWidth = 25
        Me.dgMieteAreal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMieteAreal.ShowEditingIcon = False
        Me.dgMieteAreal.Size = New System.Drawing.Size(725, 181)
        Me.dgMieteAreal.TabIndex = 18
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(3, 38)
        Me.Label25.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(245, 13)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "Wieviel m2 gibt es in dieser Liegenschaft Pro Areal"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 3)
        Me.Label20.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(199, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Wieviel m2 gibt es in dieser Liegenschaft"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 219)
        Me.Label21.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(128, 13)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Wieviel m2 sind Vermietet"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 253)
        Me.Label22.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(195, 26)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Wieviel m2 sind Vermietet (Preis)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "zurzeit nur preis pro m2 und gesamt" &
    "preis"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(3, 288)
        Me.Label23.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(164, 13)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "Wieviel m2 sind NICHT Vermietet"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(3, 323)
        Me.Label24.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(196, 26)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Wieviel m2 sind NICHT Vermietet (Preis)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "zurzeit nur preis pro m2 und gesamt" &
    "preis"
        '
        'lbM2Ges
        '
        Me.lbM2Ges.AutoSize = True
        Me.lbM2Ges.Location = New System.Drawing.Point(271, 3)
        Me.lbM2Ges.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbM2Ges.Name = "lbM2Ges"
        Me.lbM2Ges.Size = New System.Drawing.Size(49, 13)
        Me.lbM2Ges.TabIndex = 2
        Me.lbM2Ges.Text = "lbM2Ges"
        '
        'lbM2Vermietet
        '
        Me.lbM2Vermietet.AutoSize = True
        Me.lbM2Vermietet.Location = New System.Drawing.Point(271, 219)
        Me.lbM2Vermietet.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbM2Vermietet.Name = "lbM2Vermietet"
        Me.lbM2Vermietet.Size = New System.Drawing.Size(74, 13)
        Me.lbM2Vermietet.TabIndex = 2
        Me.lbM2Vermietet.Text = "lbM2Vermietet"
        '
        'lbM2VermietetKosten
        '
        Me.lbM2VermietetKosten.AutoSize = True
        Me.lbM2VermietetKosten.Location = New System.Drawing.Point(271, 253)
        Me.lbM2VermietetKosten.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbM2VermietetKosten.Name = "lbM2VermietetKosten"
        Me.lbM2VermietetKosten.Size = New System.Drawing.Size(107, 13)
        Me.lbM2VermietetKosten.TabIndex = 2
        Me.lbM2VermietetKosten.Text = "lbM2VermietetKosten"
        '
        'lbM2NichtVermietet
        '
        Me.lbM2NichtVermietet.AutoSize = True
        Me.lbM2NichtVermietet.Location = New System.Drawing.Point(271, 288)
        Me.lbM2NichtVermietet.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbM2NichtVermietet.Name = "lbM2NichtVermietet"
        Me.lbM2NichtVermietet.Size = New System.Drawing.Size(99, 13)
        Me.lbM2NichtVermietet.TabIndex = 2
        Me.lbM2NichtVermietet.Text = "lbM2NichtVermietet"
        '
        'lbM2NichtVermietetKosten
        '
        Me.lbM2NichtVermietetKosten.AutoSize = True
        Me.lbM2NichtVermietetKosten.Location = New System.Drawing.Point(271, 323)
        Me.lbM2NichtVermietetKosten.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbM2NichtVermietetKosten.Name = "lbM2NichtVermietetKosten"
        Me.lbM2NichtVermietetKosten.Size = New System.Drawing.Size(132, 13)
        Me.lbM2NichtVermietetKosten.TabIndex = 2
        Me.lbM2NichtVermietetKosten.Text = "lbM2NichtVermietetKosten"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.07249!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.92751!))
        Me.TableLayoutPanel3.Controls.Add(Me.cmdClose, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TabControl1, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel2, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1007, 813)
        Me.TableLayoutPanel3.TabIndex = 2
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel1.Controls.Add(Me.cbLiegenschaft)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(608, 29)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label11)
        Me.FlowLayoutPanel2.Controls.Add(Me.tbjahrVon)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label12)
        Me.FlowLayoutPanel2.Controls.Add(Me.tbJahrBIs)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdReload)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(617, 3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(387, 29)
        Me.FlowLayoutPanel2.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 5)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "von Jahr"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(118, 5)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "bis Jahr"
        '
        'tbJahrBIs
        '
        Me.tbJahrBIs.Location = New System.Drawing.Point(167, 3)
        Me.tbJahrBIs.Maximum = New Decimal(New Integer() {2020, 0, 0, 0})
        Me.tbJahrBIs.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.tbJahrBIs.Name = "tbJahrBIs"
        Me.tbJahrBIs.Size = New System.Drawing.Size(55, 20)
        Me.tbJahrBIs.TabIndex = 19
        Me.tbJahrBIs.Value = New Decimal(New Integer() {2012, 0, 0, 0})
        '
        'ucKostenanzeige
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Name = "ucKostenanzeige"
        Me.Size = New System.Drawing.Size(1007, 813)
        CType(Me.tbjahrVon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabUebersicht.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.dgSummeEnergie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSummeAbfall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSummeProzess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSummeProjekt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSummeRechnung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEnergie.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.dgEnerigeKostenProM2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgEnergieanzeige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgEnergieAnzeigeENART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartEnergie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartEnergieArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgEnergiekostenjem2ENart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAbfall.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.dgAbfallmanagement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgAbfallmanagementAbnehmer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProzess.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        CType(Me.dgprozessdokumente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgprozesseLieg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProjektmanagement.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        CType(Me.dgProjekt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRechnung.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        CType(Me.dgRechnungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabMiete.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dgMieteAreal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        CType(Me.tbJahrBIs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents cbLiegenschaft As ComboBox
    Friend WithEvents cmdReload As Button
    Friend WithEvents cmdClose As Button
    Friend WithEvents tbjahrVon As NumericUpDown
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents tbJahrBIs As NumericUpDown
    Friend WithEvents TabUebersicht As TabPage
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents dgSummeEnergie As TORTERIO_DataGridView
    Friend WithEvents Label10 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents dgSummeAbfall As TORTERIO_DataGridView
    Friend WithEvents dgSummeProzess As TORTERIO_DataGridView
    Friend WithEvents dgSummeProjekt As TORTERIO_DataGridView
    Friend WithEvents dgSummeRechnung As TORTERIO_DataGridView
    Friend WithEvents TabEnergie As TabPage
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents dgEnergieanzeige As TORTERIO_DataGridView
    Friend WithEvents ChartEnergie As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents dgEnergieAnzeigeENART As TORTERIO_DataGridView
    Friend WithEvents ChartEnergieArt As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents tabAbfall As TabPage
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents dgAbfallmanagement As TORTERIO_DataGridView
    Friend WithEvents Label7 As Label
    Friend WithEvents dgAbfallmanagementAbnehmer As TORTERIO_DataGridView
    Friend WithEvents tabProzess As TabPage
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents Label8 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents dgprozessdokumente As TORTERIO_DataGridView
    Friend WithEvents dgprozesseLieg As TORTERIO_DataGridView
    Friend WithEvents tabProjektmanagement As TabPage
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents dgProjekt As TORTERIO_DataGridView
    Friend WithEvents Label6 As Label
    Friend WithEvents tabRechnung As TabPage
    Friend WithEvents TableLayoutPanel8 As TableLayoutPanel
    Friend WithEvents dgRechnungen As TORTERIO_DataGridView
    Friend WithEvents Label9 As Label
    Friend WithEvents dgEnerigeKostenProM2 As TORTERIO_DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents dgEnergiekostenjem2ENart As TORTERIO_DataGridView
    Friend WithEvents Label19 As Label
    Friend WithEvents tbKostenAuftragSumme As Label
    Friend WithEvents TabMiete As TabPage
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents lbM2Ges As Label
    Friend WithEvents lbM2Vermietet As Label
    Friend WithEvents lbM2VermietetKosten As Label
    Friend WithEvents lbM2NichtVermietet As Label
    Friend WithEvents lbM2NichtVermietetKosten As Label
    Friend WithEvents dgMieteAreal As TORTERIO_DataGridView
    Friend WithEvents Label25 As Label
End Class
