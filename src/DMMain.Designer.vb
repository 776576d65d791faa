Partial Class DMMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    'Hinweis: Für die folgende Prozedur ist der Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DMMain))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.cmsVerwaltung = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnEigenkontrollencreate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuFehlendeLiegenschaften = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuNichtVorhandeneAnlegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRundgangmangelArt = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuKlassifizierung = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnProzCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnDatenAufObjektabhaengigkeit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuIMSNormImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnProzesseNeuStarten = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrandschutzbuchProzesseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDefIDs = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDatenuebernahme = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnPVAupdateuebung = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrandschutzbuchEigenkontrollenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuProzesseErstellenSolvalix = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPrinter = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuCmbJahr = New System.Windows.Forms.ToolStripComboBox()
        Me.GesamtuebersichtBrandschutzbuchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GesamtübersichtBrandschutzbuchMonatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuMonatsAuswahl = New System.Windows.Forms.ToolStripComboBox()
        Me.cmnuPrintMonatsbericht = New System.Windows.Forms.ToolStripMenuItem()
        Me.GesamtübersichtBrandschutzbuchMitarbeiterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCmbMitarbeiter = New System.Windows.Forms.ToolStripComboBox()
        Me.cmnuPrintMitarbeiter = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuBSBRundgangMangelSumme = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSelect = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeselectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuBrs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.add_brandschutz = New System.Windows.Forms.ToolStripMenuItem()
        Me.hlp = New System.Windows.Forms.HelpProvider()
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.TabAllgemein = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdUpdateSOLVALIXLiegid = New System.Windows.Forms.Button()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.cmdImportAnsfelden = New System.Windows.Forms.Button()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.cmdKostenanzeige = New System.Windows.Forms.Button()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdGrundstueckimoprtVELDATEC = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.cmdUpdateBezrik = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.tabAllg2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel25 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdJALLERIXDokumente = New System.Windows.Forms.Button()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.TabAbfallmanagement = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.cmdAbfallUpdate = New System.Windows.Forms.Button()
        Me.TabAnlagen = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.cmdImportAnlagen = New System.Windows.Forms.Button()
        Me.tabAuftrag = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel21 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdAtvImport = New System.Windows.Forms.Button()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.TabBeleg = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel22 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.TabBuecher = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdBucherImport = New System.Windows.Forms.Button()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.tbimportBuchDraralio = New System.Windows.Forms.TextBox()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.TabBrandschutz = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.cmdBrandschutz = New System.Windows.Forms.Button()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.TabDokumente = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.cmdDocs = New System.Windows.Forms.Button()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.cmdDokUnterschriften = New System.Windows.Forms.Button()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.cmdKunstgueterImport = New System.Windows.Forms.Button()
        Me.cmdDokGroesse = New System.Windows.Forms.Button()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.TextBox69 = New System.Windows.Forms.TextBox()
        Me.TabEnergie = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.cmdKombiWeist = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdImportMagStRaltelix = New System.Windows.Forms.Button()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.cmdEnergieRaltelix = New System.Windows.Forms.Button()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.TextBox70 = New System.Windows.Forms.TextBox()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.TextBox73 = New System.Windows.Forms.TextBox()
        Me.btBezugsgroesseDatumBis = New System.Windows.Forms.Button()
        Me.TextBox75 = New System.Windows.Forms.TextBox()
        Me.TabFirma = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.cmdImportFirmenSparkasseEigentuemer = New System.Windows.Forms.Button()
        Me.cmdImportFirmenSparkasse = New System.Windows.Forms.Button()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.cmdFirmeToPerson = New System.Windows.Forms.Button()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.cmdFirmenNachziehen = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.TabFlaeche = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel17 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.cmdSparkasseUdateFlaeche = New System.Windows.Forms.Button()
        Me.TabInventar = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel20 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.TabKostenstelle = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel14 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.TabLiegenschaft = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.cmdLiegSolvalix = New System.Windows.Forms.Button()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.cmdImportLiegSparkasseOOE = New System.Windows.Forms.Button()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.cmdImportSteyrLieg = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.TextBox43 = New System.Windows.Forms.TextBox()
        Me.cmdBrunnenImport = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.TabMiete = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.cmdMieter = New System.Windows.Forms.Button()
        Me.cmdImportMieterMagSalzburg = New System.Windows.Forms.Button()
        Me.TabObjekt = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel18 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox45 = New System.Windows.Forms.TextBox()
        Me.cmdObjektverantwortliche = New System.Windows.Forms.Button()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.cmdImportBrunnenObjekt = New System.Windows.Forms.Button()
        Me.TabPerson = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cmdPersSparkasse = New System.Windows.Forms.Button()
        Me.cmdPersImportOBSARIA = New System.Windows.Forms.Button()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.TabProzessdokumente = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.cmdProcessDokumenteZuw = New System.Windows.Forms.Button()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.cmdImportVertraege = New System.Windows.Forms.Button()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdFiktiveLiegenschaft = New System.Windows.Forms.Button()
        Me.cmdPfadLiegenschaft = New System.Windows.Forms.Button()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.TabProzessdokumente2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel24 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.TextBox72 = New System.Windows.Forms.TextBox()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.TextBox68 = New System.Windows.Forms.TextBox()
        Me.tbDraralioImport = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbImportPfadDRARALIO = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.TextBox71 = New System.Windows.Forms.TextBox()
        Me.TabProzessdokumente3 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel26 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.TabRechnung = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel16 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.cmdRechnungsimport = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.TabSchluessel = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.bSchliessplan = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.TabPM = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel15 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.cmdPMGrundstuecke = New System.Windows.Forms.Button()
        Me.TabDox = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel19 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdImportDoxElemente = New System.Windows.Forms.Button()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.TextBox67 = New System.Windows.Forms.TextBox()
        Me.TabUmwelt = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel23 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.Kunstguetermanagement = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel27 = New System.Windows.Forms.TableLayoutPanel()
        Me.ImportKunstRB = New System.Windows.Forms.Button()
        Me.TextBox76 = New System.Windows.Forms.TextBox()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.cmsVerwaltung.SuspendLayout()
        Me.cmsPrinter.SuspendLayout()
        Me.cmnuSelect.SuspendLayout()
        Me.cmnuBrs.SuspendLayout()
        Me.TabControlMain.SuspendLayout()
        Me.TabAllgemein.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.tabAllg2.SuspendLayout()
        Me.TableLayoutPanel25.SuspendLayout()
        Me.TabAbfallmanagement.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabAnlagen.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.tabAuftrag.SuspendLayout()
        Me.TableLayoutPanel21.SuspendLayout()
        Me.TabBeleg.SuspendLayout()
        Me.TableLayoutPanel22.SuspendLayout()
        Me.TabBuecher.SuspendLayout()
        Me.TableLayoutPanel12.SuspendLayout()
        Me.TabBrandschutz.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TabDokumente.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TabEnergie.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabFirma.SuspendLayout()
        Me.TableLayoutPanel13.SuspendLayout()
        Me.TabFlaeche.SuspendLayout()
        Me.TableLayoutPanel17.SuspendLayout()
        Me.TabInventar.SuspendLayout()
        Me.TableLayoutPanel20.SuspendLayout()
        Me.TabKostenstelle.SuspendLayout()
        Me.TableLayoutPanel14.SuspendLayout()
        Me.TabLiegenschaft.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.TabMiete.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.TabObjekt.SuspendLayout()
        Me.TableLayoutPanel18.SuspendLayout()
        Me.TabPerson.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TabProzessdokumente.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TabProzessdokumente2.SuspendLayout()
        Me.TableLayoutPanel24.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.TabProzessdokumente3.SuspendLayout()
        Me.TableLayoutPanel26.SuspendLayout()
        Me.TabRechnung.SuspendLayout()
        Me.TableLayoutPanel16.SuspendLayout()
        Me.TabSchluessel.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TabPM.SuspendLayout()
        Me.TableLayoutPanel15.SuspendLayout()
        Me.TabDox.SuspendLayout()
        Me.TableLayoutPanel19.SuspendLayout()
        Me.TabUmwelt.SuspendLayout()
        Me.TableLayoutPanel23.SuspendLayout()
        Me.Kunstguetermanagement.SuspendLayout()
        Me.TableLayoutPanel27.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(1079, 100)
        Me.panTop.TabIndex = 0
        '
        'cmsVerwaltung
        '
        Me.cmsVerwaltung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnEigenkontrollencreate, Me.cmnuFehlendeLiegenschaften, Me.cmnuNichtVorhandeneAnlegen, Me.cmnuRundgangmangelArt, Me.cmnuKlassifizierung, Me.cmnProzCancel, Me.cmnDatenAufObjektabhaengigkeit, Me.cmnuIMSNormImport, Me.cmnProzesseNeuStarten, Me.BrandschutzbuchProzesseToolStripMenuItem, Me.cmnuDefIDs, Me.cmnuDatenuebernahme, Me.cmnPVAupdateuebung, Me.BrandschutzbuchEigenkontrollenToolStripMenuItem, Me.cmnuProzesseErstellenSolvalix})
        Me.cmsVerwaltung.Name = "cmsVerwaltung"
        Me.cmsVerwaltung.Size = New System.Drawing.Size(458, 334)
        '
        'cmnEigenkontrollencreate
        '
        Me.cmnEigenkontrollencreate.Name = "cmnEigenkontrollencreate"
        Me.cmnEigenkontrollencreate.Size = New System.Drawing.Size(457, 22)
        Me.cmnEigenkontrollencreate.Text = "Brandschutzbücher anlegen/kopieren mit Eigenkontrollen"
        '
        'cmnuFehlendeLiegenschaften
        '
        Me.cmnuFehlendeLiegenschaften.Name = "cmnuFehlendeLiegenschaften"
        Me.cmnuFehlendeLiegenschaften.Size = New System.Drawing.Size(457, 22)
        Me.cmnuFehlendeLiegenschaften.Text = "Fehlende Liegenschaften (Lieg-ID-000) anlegen"
        '
        'cmnuNichtVorhandeneAnlegen
        '
        Me.cmnuNichtVorhandeneAnlegen.Name = "cmnuNichtVorhandeneAnlegen"
        Me.cmnuNichtVorhandeneAnlegen.Size = New System.Drawing.Size(457, 22)
        Me.cmnuNichtVorhandeneAnlegen.Text = "nicht vorh. Brandschutzeinträge anlegen"
        '
        'cmnuRundgangmangelArt
        '
        Me.cmnuRundgangmangelArt.Name = "cmnuRundgangmangelArt"
        Me.cmnuRundgangmangelArt.Size = New System.Drawing.Size(457, 22)
        Me.cmnuRundgangmangelArt.Text = "Brandschutzbuch Rundgangmangel  Art bearbeiten"
        '
        'cmnuKlassifizierung
        '
        Me.cmnuKlassifizierung.Name = "cmnuKlassifizierung"
        Me.cmnuKlassifizierung.Size = New System.Drawing.Size(457, 22)
        Me.cmnuKlassifizierung.Text = "Brandschutzbuch Rundgangmangel  Klassifizierung bearbeiten"
        '
        'cmnProzCancel
        '
        Me.cmnProzCancel.Enabled = False
        Me.cmnProzCancel.Name = "cmnProzCancel"
        Me.cmnProzCancel.Size = New System.Drawing.Size(457, 22)
        Me.cmnProzCancel.Text = "Prozesse abbrechen (manuelle Brandmeldeanlage)"
        Me.cmnProzCancel.Visible = False
        '
        'cmnDatenAufObjektabhaengigkeit
        '
        Me.cmnDatenAufObjektabhaengigkeit.Enabled = False
        Me.cmnDatenAufObjektabhaengigkeit.Name = "cmnDatenAufObjektabhaengigkeit"
        Me.cmnDatenAufObjektabhaengigkeit.Size = New System.Drawing.Size(457, 22)
        Me.cmnDatenAufObjektabhaengigkeit.Text = "DRARALIO - Daten von ObjektUNabhängig auf Objektabhängigkeit kopieren"
        Me.cmnDatenAufObjektabhaengigkeit.Visible = False
        '
        'cmnuIMSNormImport
        '
        Me.cmnuIMSNormImport.Enabled = False
        Me.cmnuIMSNormImport.Name = "cmnuIMSNormImport"
        Me.cmnuIMSNormImport.Size = New System.Drawing.Size(457, 22)
        Me.cmnuIMSNormImport.Text = "IMS- Normimport"
        Me.cmnuIMSNormImport.Visible = False
        '
        'cmnProzesseNeuStarten
        '
        Me.cmnProzesseNeuStarten.Enabled = False
        Me.cmnProzesseNeuStarten.Name = "cmnProzesseNeuStarten"
        Me.cmnProzesseNeuStarten.Size = New System.Drawing.Size(457, 22)
        Me.cmnProzesseNeuStarten.Text = "nicht angelegte Prozesse vom Brandschutzbuch neu starten"
        '
        'BrandschutzbuchProzesseToolStripMenuItem
        '
        Me.BrandschutzbuchProzesseToolStripMenuItem.Enabled = False
        Me.BrandschutzbuchProzesseToolStripMenuItem.Name = "BrandschutzbuchProzesseToolStripMenuItem"
        Me.BrandschutzbuchProzesseToolStripMenuItem.Size = New System.Drawing.Size(457, 22)
        Me.BrandschutzbuchProzesseToolStripMenuItem.Text = "Brandschutzbuch Prozesse Eigenkontrolle Neu starten"
        Me.BrandschutzbuchProzesseToolStripMenuItem.Visible = False
        '
        'cmnuDefIDs
        '
        Me.cmnuDefIDs.Enabled = False
        Me.cmnuDefIDs.Name = "cmnuDefIDs"
        Me.cmnuDefIDs.Size = New System.Drawing.Size(457, 22)
        Me.cmnuDefIDs.Text = "Brandschutzbuch Defids nachziehen"
        Me.cmnuDefIDs.Visible = False
        '
        'cmnuDatenuebernahme
        '
        Me.cmnuDatenuebernahme.Enabled = False
        Me.cmnuDatenuebernahme.Name = "cmnuDatenuebernahme"
        Me.cmnuDatenuebernahme.Size = New System.Drawing.Size(457, 22)
        Me.cmnuDatenuebernahme.Text = "lorvemex Datenübernahme von 001 auf 000"
        Me.cmnuDatenuebernahme.Visible = False
        '
        'cmnPVAupdateuebung
        '
        Me.cmnPVAupdateuebung.Enabled = False
        Me.cmnPVAupdateuebung.Name = "cmnPVAupdateuebung"
        Me.cmnPVAupdateuebung.Size = New System.Drawing.Size(457, 22)
        Me.cmnPVAupdateuebung.Text = "lorvemex_update_uebung"
        Me.cmnPVAupdateuebung.Visible = False
        '
        'BrandschutzbuchEigenkontrollenToolStripMenuItem
        '
        Me.BrandschutzbuchEigenkontrollenToolStripMenuItem.Name = "BrandschutzbuchEigenkontrollenToolStripMenuItem"
        Me.BrandschutzbuchEigenkontrollenToolStripMenuItem.Size = New System.Drawing.Size(457, 22)
        Me.BrandschutzbuchEigenkontrollenToolStripMenuItem.Text = "Brandschutzbuch - Eigenkontrollen - RKVID anpassen in t_fm_termine"
        '
        'cmnuProzesseErstellenSolvalix
        '
        Me.cmnuProzesseErstellenSolvalix.Name = "cmnuProzesseErstellenSolvalix"
        Me.cmnuProzesseErstellenSolvalix.Size = New System.Drawing.Size(457, 22)
        Me.cmnuProzesseErstellenSolvalix.Text = "JALTAZA - Prozesse  Brandschutzbuch erstellen"
        '
        'cmsPrinter
        '
        Me.cmsPrinter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuCmbJahr, Me.GesamtuebersichtBrandschutzbuchToolStripMenuItem, Me.GesamtübersichtBrandschutzbuchMonatToolStripMenuItem, Me.GesamtübersichtBrandschutzbuchMitarbeiterToolStripMenuItem, Me.cmnuBSBRundgangMangelSumme})
        Me.cmsPrinter.Name = "cmsPrinter"
        Me.cmsPrinter.Size = New System.Drawing.Size(320, 119)
        '
        'cmnuCmbJahr
        '
        Me.cmnuCmbJahr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmnuCmbJahr.Name = "cmnuCmbJahr"
        Me.cmnuCmbJahr.Size = New System.Drawing.Size(80, 23)
        '
        'GesamtuebersichtBrandschutzbuchToolStripMenuItem
        '
        Me.GesamtuebersichtBrandschutzbuchToolStripMenuItem.Image = My.Resources.Resources.Printer
        Me.GesamtuebersichtBrandschutzbuchToolStripMenuItem.Name = "GesamtuebersichtBrandschutzbuchToolStripMenuItem"
        Me.GesamtuebersichtBrandschutzbuchToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.GesamtuebersichtBrandschutzbuchToolStripMenuItem.Text = "Gesamtübersicht Brandschutzbuch"
        '
        'GesamtübersichtBrandschutzbuchMonatToolStripMenuItem
        '
        Me.GesamtübersichtBrandschutzbuchMonatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuMonatsAuswahl, Me.cmnuPrintMonatsbericht})
        Me.GesamtübersichtBrandschutzbuchMonatToolStripMenuItem.Name = "GesamtübersichtBrandschutzbuchMonatToolStripMenuItem"
        Me.GesamtübersichtBrandschutzbuchMonatToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.GesamtübersichtBrandschutzbuchMonatToolStripMenuItem.Text = "Gesamtübersicht Brandschutzbuch (Monat)"
        '
        'cmnuMonatsAuswahl
        '
        Me.cmnuMonatsAuswahl.Name = "cmnuMonatsAuswahl"
        Me.cmnuMonatsAuswahl.Size = New System.Drawing.Size(121, 23)
        '
        'cmnuPrintMonatsbericht
        '
        Me.cmnuPrintMonatsbericht.Image = My.Resources.Resources.Printer
        Me.cmnuPrintMonatsbericht.Name = "cmnuPrintMonatsbericht"
        Me.cmnuPrintMonatsbericht.Size = New System.Drawing.Size(181, 22)
        Me.cmnuPrintMonatsbericht.Text = "Bericht starten"
        '
        'GesamtübersichtBrandschutzbuchMitarbeiterToolStripMenuItem
        '
        Me.GesamtübersichtBrandschutzbuchMitarbeiterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.cmnuCmbMitarbeiter, Me.cmnuPrintMitarbeiter})
        Me.GesamtübersichtBrandschutzbuchMitarbeiterToolStripMenuItem.Name = "GesamtübersichtBrandschutzbuchMitarbeiterToolStripMenuItem"
        Me.GesamtübersichtBrandschutzbuchMitarbeiterToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.GesamtübersichtBrandschutzbuchMitarbeiterToolStripMenuItem.Text = "Gesamtübersicht Brandschutzbuch Mitarbeiter"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(280, 22)
        Me.ToolStripMenuItem1.Text = "Mitarbeiterauswahl"
        '
        'cmnuCmbMitarbeiter
        '
        Me.cmnuCmbMitarbeiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmnuCmbMitarbeiter.Name = "cmnuCmbMitarbeiter"
        Me.cmnuCmbMitarbeiter.Size = New System.Drawing.Size(220, 23)
        '
        'cmnuPrintMitarbeiter
        '
        Me.cmnuPrintMitarbeiter.Image = My.Resources.Resources.Printer
        Me.cmnuPrintMitarbeiter.Name = "cmnuPrintMitarbeiter"
        Me.cmnuPrintMitarbeiter.Size = New System.Drawing.Size(280, 22)
        Me.cmnuPrintMitarbeiter.Text = "Bericht starten"
        '
        'cmnuBSBRundgangMangelSumme
        '
        Me.cmnuBSBRundgangMangelSumme.Image = My.Resources.Resources.Printer
        Me.cmnuBSBRundgangMangelSumme.Name = "cmnuBSBRundgangMangelSumme"
        Me.cmnuBSBRundgangMangelSumme.Size = New System.Drawing.Size(319, 22)
        Me.cmnuBSBRundgangMangelSumme.Text = "Brandschutzbuch Rundgang Mangel Summe"
        '
        'cmnuSelect
        '
        Me.cmnuSelect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectAll, Me.mnuDeselectAll})
        Me.cmnuSelect.Name = "cmnuAreaSel"
        Me.cmnuSelect.Size = New System.Drawing.Size(163, 48)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Size = New System.Drawing.Size(162, 22)
        Me.mnuSelectAll.Text = "Alle auswählen"
        '
        'mnuDeselectAll
        '
        Me.mnuDeselectAll.Name = "mnuDeselectAll"
        Me.mnuDeselectAll.Size = New System.Drawing.Size(162, 22)
        Me.mnuDeselectAll.Text = "Keine auswählen"
        '
        'cmnuBrs
        '
        Me.cmnuBrs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.add_brandschutz})
        Me.cmnuBrs.Name = "ContextMenuStrip1"
        Me.cmnuBrs.Size = New System.Drawing.Size(137, 26)
        '
        'add_brandschutz
        '
        Me.add_brandschutz.Name = "add_brandschutz"
        Me.add_brandschutz.Size = New System.Drawing.Size(136, 22)
        Me.add_brandschutz.Text = "Hinzufügen"
        '
        'TabControlMain
        '
        Me.TabControlMain.Controls.Add(Me.TabAllgemein)
        Me.TabControlMain.Controls.Add(Me.tabAllg2)
        Me.TabControlMain.Controls.Add(Me.TabAbfallmanagement)
        Me.TabControlMain.Controls.Add(Me.TabAnlagen)
        Me.TabControlMain.Controls.Add(Me.tabAuftrag)
        Me.TabControlMain.Controls.Add(Me.TabBeleg)
        Me.TabControlMain.Controls.Add(Me.TabBuecher)
        Me.TabControlMain.Controls.Add(Me.TabBrandschutz)
        Me.TabControlMain.Controls.Add(Me.TabDokumente)
        Me.TabControlMain.Controls.Add(Me.TabEnergie)
        Me.TabControlMain.Controls.Add(Me.TabFirma)
        Me.TabControlMain.Controls.Add(Me.TabFlaeche)
        Me.TabControlMain.Controls.Add(Me.TabInventar)
        Me.TabControlMain.Controls.Add(Me.TabKostenstelle)
        Me.TabControlMain.Controls.Add(Me.TabLiegenschaft)
        Me.TabControlMain.Controls.Add(Me.TabMiete)
        Me.TabControlMain.Controls.Add(Me.TabObjekt)
        Me.TabControlMain.Controls.Add(Me.TabPerson)
        Me.TabControlMain.Controls.Add(Me.TabProzessdokumente)
        Me.TabControlMain.Controls.Add(Me.TabProzessdokumente2)
        Me.TabControlMain.Controls.Add(Me.TabProzessdokumente3)
        Me.TabControlMain.Controls.Add(Me.TabRechnung)
        Me.TabControlMain.Controls.Add(Me.TabSchluessel)
        Me.TabControlMain.Controls.Add(Me.TabPM)
        Me.TabControlMain.Controls.Add(Me.TabDox)
        Me.TabControlMain.Controls.Add(Me.TabUmwelt)
        Me.TabControlMain.Controls.Add(Me.Kunstguetermanagement)
        Me.TabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlMain.Location = New System.Drawing.Point(0, 0)
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(1073, 543)
        Me.TabControlMain.TabIndex = 0
        '
        'TabAllgemein
        '
        Me.TabAllgemein.Controls.Add(Me.TableLayoutPanel10)
        Me.TabAllgemein.Location = New System.Drawing.Point(4, 22)
        Me.TabAllgemein.Name = "TabAllgemein"
        Me.TabAllgemein.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAllgemein.Size = New System.Drawing.Size(1065, 517)
        Me.TabAllgemein.TabIndex = 9
        Me.TabAllgemein.Text = "Allgemein"
        Me.TabAllgemein.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.ColumnCount = 2
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.5364!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 89.4636!))
        Me.TableLayoutPanel10.Controls.Add(Me.cmdUpdateSOLVALIXLiegid, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBox17, 1, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.cmdImportAnsfelden, 0, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBox18, 1, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.cmdKostenanzeige, 0, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBox36, 1, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBox44, 1, 4)
        Me.TableLayoutPanel10.Controls.Add(Me.Button11, 0, 4)
        Me.TableLayoutPanel10.Controls.Add(Me.FlowLayoutPanel3, 0, 3)
        Me.TableLayoutPanel10.Controls.Add(Me.Button22, 0, 5)
        Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 6
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 146.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 91.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel10.TabIndex = 0
        '
        'cmdUpdateSOLVALIXLiegid
        '
        Me.cmdUpdateSOLVALIXLiegid.Location = New System.Drawing.Point(3, 3)
        Me.cmdUpdateSOLVALIXLiegid.Name = "cmdUpdateSOLVALIXLiegid"
        Me.cmdUpdateSOLVALIXLiegid.Size = New System.Drawing.Size(104, 42)
        Me.cmdUpdateSOLVALIXLiegid.TabIndex = 7
        Me.cmdUpdateSOLVALIXLiegid.Text = "Update LiegID JALTAZA"
        Me.cmdUpdateSOLVALIXLiegid.UseVisualStyleBackColor = True
        '
        'TextBox17
        '
        Me.TextBox17.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox17.Location = New System.Drawing.Point(114, 3)
        Me.TextBox17.Multiline = True
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(942, 72)
        Me.TextBox17.TabIndex = 8
        Me.TextBox17.Text = "JALTAZA Die Liegid wird über alle tabellen von 100100 auf 019000 geändert" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ACHTUNG nur auf di" &
            "e LIEGID nicht liegid-objid"
        '
        'cmdImportAnsfelden
        '
        Me.cmdImportAnsfelden.Location = New System.Drawing.Point(3, 81)
        Me.cmdImportAnsfelden.Name = "cmdImportAnsfelden"
        Me.cmdImportAnsfelden.Size = New System.Drawing.Size(104, 39)
        Me.cmdImportAnsfelden.TabIndex = 13
        Me.cmdImportAnsfelden.Text = " Import Ansfelden GEMDat Daten"
        Me.cmdImportAnsfelden.UseVisualStyleBackColor = True
        '
        'TextBox18
        '
        Me.TextBox18.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox18.Location = New System.Drawing.Point(114, 135)
        Me.TextBox18.Multiline = True
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(928, 72)
        Me.TextBox18.TabIndex = 10
        Me.TextBox18.Text = "Kostenanzeige über alle Module"
        '
        'cmdKostenanzeige
        '
        Me.cmdKostenanzeige.Location = New System.Drawing.Point(3, 135)
        Me.cmdKostenanzeige.Name = "cmdKostenanzeige"
        Me.cmdKostenanzeige.Size = New System.Drawing.Size(104, 23)
        Me.cmdKostenanzeige.TabIndex = 9
        Me.cmdKostenanzeige.Text = "Kostenanzeige"
        Me.cmdKostenanzeige.UseVisualStyleBackColor = True
        '
        'TextBox36
        '
        Me.TextBox36.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox36.Location = New System.Drawing.Point(114, 81)
        Me.TextBox36.Multiline = True
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(928, 48)
        Me.TextBox36.TabIndex = 14
        Me.TextBox36.Text = "Import Ansfelden der GemDat Daten in eigene Tabellen"
        '
        'TextBox44
        '
        Me.TextBox44.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox44.Location = New System.Drawing.Point(114, 359)
        Me.TextBox44.Multiline = True
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(928, 72)
        Me.TextBox44.TabIndex = 10
        Me.TextBox44.Text = "Import der Grundstücksdaten (von Excel)"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(3, 359)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(104, 54)
        Me.Button11.TabIndex = 15
        Me.Button11.Text = "Grundstücksdaten import Mag. Salzburg"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.cmdGrundstueckimoprtVELDATEC)
        Me.FlowLayoutPanel3.Controls.Add(Me.Button16)
        Me.FlowLayoutPanel3.Controls.Add(Me.cmdUpdateBezrik)
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 213)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(105, 133)
        Me.FlowLayoutPanel3.TabIndex = 17
        '
        'cmdGrundstueckimoprtVELDATEC
        '
        Me.cmdGrundstueckimoprtVELDATEC.Location = New System.Drawing.Point(3, 3)
        Me.cmdGrundstueckimoprtVELDATEC.Name = "cmdGrundstueckimoprtVELDATEC"
        Me.cmdGrundstueckimoprtVELDATEC.Size = New System.Drawing.Size(104, 49)
        Me.cmdGrundstueckimoprtVELDATEC.TabIndex = 16
        Me.cmdGrundstueckimoprtVELDATEC.Text = "Grundstücksimport VELDATEC"
        Me.cmdGrundstueckimoprtVELDATEC.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(3, 58)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(75, 23)
        Me.Button16.TabIndex = 17
        Me.Button16.Text = "Katastralgemeinde vergleich"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'cmdUpdateBezrik
        '
        Me.cmdUpdateBezrik.Location = New System.Drawing.Point(3, 87)
        Me.cmdUpdateBezrik.Name = "cmdUpdateBezrik"
        Me.cmdUpdateBezrik.Size = New System.Drawing.Size(87, 31)
        Me.cmdUpdateBezrik.TabIndex = 18
        Me.cmdUpdateBezrik.Text = "neue Bezirke"
        Me.cmdUpdateBezrik.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(3, 450)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(104, 57)
        Me.Button22.TabIndex = 18
        Me.Button22.Text = "Grundstücksimport demo MagLinz"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'tabAllg2
        '
        Me.tabAllg2.Controls.Add(Me.TableLayoutPanel25)
        Me.tabAllg2.Location = New System.Drawing.Point(4, 22)
        Me.tabAllg2.Name = "tabAllg2"
        Me.tabAllg2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAllg2.Size = New System.Drawing.Size(1065, 517)
        Me.tabAllg2.TabIndex = 24
        Me.tabAllg2.Text = "Allg. 2"
        Me.tabAllg2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel25
        '
        Me.TableLayoutPanel25.ColumnCount = 2
        Me.TableLayoutPanel25.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.726157!))
        Me.TableLayoutPanel25.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 90.27384!))
        Me.TableLayoutPanel25.Controls.Add(Me.cmdJALLERIXDokumente, 0, 0)
        Me.TableLayoutPanel25.Controls.Add(Me.TextBox65, 1, 0)
        Me.TableLayoutPanel25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel25.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel25.Name = "TableLayoutPanel25"
        Me.TableLayoutPanel25.RowCount = 2
        Me.TableLayoutPanel25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel25.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel25.TabIndex = 0
        '
        'cmdJALLERIXDokumente
        '
        Me.cmdJALLERIXDokumente.Location = New System.Drawing.Point(3, 3)
        Me.cmdJALLERIXDokumente.Name = "cmdJALLERIXDokumente"
        Me.cmdJALLERIXDokumente.Size = New System.Drawing.Size(75, 23)
        Me.cmdJALLERIXDokumente.TabIndex = 0
        Me.cmdJALLERIXDokumente.Text = "Button33"
        Me.cmdJALLERIXDokumente.UseVisualStyleBackColor = True
        '
        'TextBox65
        '
        Me.TextBox65.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox65.Location = New System.Drawing.Point(106, 3)
        Me.TextBox65.Multiline = True
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(495, 139)
        Me.TextBox65.TabIndex = 1
        Me.TextBox65.Text = "JALLERIX -Update der Hids bei den Dokumenten - aufgrund von der Liste"
        '
        'TabAbfallmanagement
        '
        Me.TabAbfallmanagement.Controls.Add(Me.TableLayoutPanel2)
        Me.TabAbfallmanagement.Location = New System.Drawing.Point(4, 22)
        Me.TabAbfallmanagement.Name = "TabAbfallmanagement"
        Me.TabAbfallmanagement.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAbfallmanagement.Size = New System.Drawing.Size(1065, 517)
        Me.TabAbfallmanagement.TabIndex = 1
        Me.TabAbfallmanagement.Text = "Abfallmanagement"
        Me.TabAbfallmanagement.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.79693!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 77.20306!))
        Me.TableLayoutPanel2.Controls.Add(Me.TextBox2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdAbfallUpdate, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox2.Location = New System.Drawing.Point(244, 3)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(812, 249)
        Me.TextBox2.TabIndex = 2
        Me.TextBox2.Text = resources.GetString("TextBox2.Text")
        '
        'cmdAbfallUpdate
        '
        Me.cmdAbfallUpdate.Location = New System.Drawing.Point(3, 3)
        Me.cmdAbfallUpdate.Name = "cmdAbfallUpdate"
        Me.cmdAbfallUpdate.Size = New System.Drawing.Size(180, 23)
        Me.cmdAbfallUpdate.TabIndex = 0
        Me.cmdAbfallUpdate.Text = "Abfall Update Beauftragte (DRARALIO)"
        Me.cmdAbfallUpdate.UseVisualStyleBackColor = True
        '
        'TabAnlagen
        '
        Me.TabAnlagen.Controls.Add(Me.TableLayoutPanel9)
        Me.TabAnlagen.Location = New System.Drawing.Point(4, 22)
        Me.TabAnlagen.Name = "TabAnlagen"
        Me.TabAnlagen.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAnlagen.Size = New System.Drawing.Size(1065, 517)
        Me.TabAnlagen.TabIndex = 8
        Me.TabAnlagen.Text = "Anlagenmanagement"
        Me.TabAnlagen.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 2
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.99617!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 84.00383!))
        Me.TableLayoutPanel9.Controls.Add(Me.TextBox16, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.cmdImportAnlagen, 0, 0)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 2
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.74497!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 88.25504!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel9.TabIndex = 0
        '
        'TextBox16
        '
        Me.TextBox16.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox16.Location = New System.Drawing.Point(172, 3)
        Me.TextBox16.Multiline = True
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(884, 54)
        Me.TextBox16.TabIndex = 0
        Me.TextBox16.Text = resources.GetString("TextBox16.Text")
        '
        'cmdImportAnlagen
        '
        Me.cmdImportAnlagen.Location = New System.Drawing.Point(3, 3)
        Me.cmdImportAnlagen.Name = "cmdImportAnlagen"
        Me.cmdImportAnlagen.Size = New System.Drawing.Size(148, 23)
        Me.cmdImportAnlagen.TabIndex = 1
        Me.cmdImportAnlagen.Text = "Import Anlagen JALTAZA "
        Me.cmdImportAnlagen.UseVisualStyleBackColor = True
        '
        'tabAuftrag
        '
        Me.tabAuftrag.Controls.Add(Me.TableLayoutPanel21)
        Me.tabAuftrag.Location = New System.Drawing.Point(4, 22)
        Me.tabAuftrag.Name = "tabAuftrag"
        Me.tabAuftrag.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAuftrag.Size = New System.Drawing.Size(1065, 517)
        Me.tabAuftrag.TabIndex = 20
        Me.tabAuftrag.Text = "Auftrag"
        Me.tabAuftrag.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel21
        '
        Me.TableLayoutPanel21.ColumnCount = 2
        Me.TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.46459!))
        Me.TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.53541!))
        Me.TableLayoutPanel21.Controls.Add(Me.cmdAtvImport, 0, 0)
        Me.TableLayoutPanel21.Controls.Add(Me.TextBox50, 1, 0)
        Me.TableLayoutPanel21.Controls.Add(Me.Button19, 0, 1)
        Me.TableLayoutPanel21.Controls.Add(Me.TextBox53, 1, 1)
        Me.TableLayoutPanel21.Controls.Add(Me.Button20, 0, 2)
        Me.TableLayoutPanel21.Controls.Add(Me.TextBox54, 1, 2)
        Me.TableLayoutPanel21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel21.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel21.Name = "TableLayoutPanel21"
        Me.TableLayoutPanel21.RowCount = 3
        Me.TableLayoutPanel21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.8317!))
        Me.TableLayoutPanel21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 118.0!))
        Me.TableLayoutPanel21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 74.1683!))
        Me.TableLayoutPanel21.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel21.TabIndex = 0
        '
        'cmdAtvImport
        '
        Me.cmdAtvImport.Location = New System.Drawing.Point(3, 3)
        Me.cmdAtvImport.Name = "cmdAtvImport"
        Me.cmdAtvImport.Size = New System.Drawing.Size(98, 49)
        Me.cmdAtvImport.TabIndex = 0
        Me.cmdAtvImport.Text = "Auftragsimport VELDATEC"
        Me.cmdAtvImport.UseVisualStyleBackColor = True
        '
        'TextBox50
        '
        Me.TextBox50.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox50.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox50.Location = New System.Drawing.Point(135, 3)
        Me.TextBox50.Multiline = True
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(921, 95)
        Me.TextBox50.TabIndex = 1
        Me.TextBox50.Text = "Erstimport LR NOE für die Schadensmeldungen"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(3, 104)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(114, 68)
        Me.Button19.TabIndex = 2
        Me.Button19.Text = "Auftrag VELDATEC Dienstelle in WE"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'TextBox53
        '
        Me.TextBox53.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox53.Location = New System.Drawing.Point(135, 104)
        Me.TextBox53.Multiline = True
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(921, 112)
        Me.TextBox53.TabIndex = 3
        Me.TextBox53.Text = "Ändern der Dienststelle in WE(Wirtschaftseinheit)  - aufgrund excel"
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(3, 222)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(114, 66)
        Me.Button20.TabIndex = 4
        Me.Button20.Text = "Update Auftrag VELDATEC Dienststellen"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'TextBox54
        '
        Me.TextBox54.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox54.Location = New System.Drawing.Point(135, 222)
        Me.TextBox54.Multiline = True
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(921, 112)
        Me.TextBox54.TabIndex = 3
        Me.TextBox54.Text = "Ändern auf die  Dienststelle  - aufgrund excel - änderung vom import oberhalb weil" &
            " der falsch war" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "#"
        '
        'TabBeleg
        '
        Me.TabBeleg.Controls.Add(Me.TableLayoutPanel22)
        Me.TabBeleg.Location = New System.Drawing.Point(4, 22)
        Me.TabBeleg.Name = "TabBeleg"
        Me.TabBeleg.Padding = New System.Windows.Forms.Padding(3)
        Me.TabBeleg.Size = New System.Drawing.Size(1065, 517)
        Me.TabBeleg.TabIndex = 21
        Me.TabBeleg.Text = "Belegungsmanagement"
        Me.TabBeleg.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel22
        '
        Me.TableLayoutPanel22.ColumnCount = 2
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.03116!))
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 86.96884!))
        Me.TableLayoutPanel22.Controls.Add(Me.Button26, 0, 0)
        Me.TableLayoutPanel22.Controls.Add(Me.TextBox59, 1, 0)
        Me.TableLayoutPanel22.Controls.Add(Me.Button28, 0, 1)
        Me.TableLayoutPanel22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel22.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel22.Name = "TableLayoutPanel22"
        Me.TableLayoutPanel22.RowCount = 3
        Me.TableLayoutPanel22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 235.0!))
        Me.TableLayoutPanel22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel22.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel22.TabIndex = 0
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(3, 3)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(131, 62)
        Me.Button26.TabIndex = 0
        Me.Button26.Text = "OBSARIA - Persdatenimport - für Belegung"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'TextBox59
        '
        Me.TextBox59.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox59.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox59.Location = New System.Drawing.Point(140, 3)
        Me.TextBox59.Multiline = True
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(916, 132)
        Me.TextBox59.TabIndex = 1
        Me.TextBox59.Text = "Daten werden aus der t_telv_mit_erweitert und der t_fms_peson gelöscht aufgrund " &
            "der perstype = 45" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "danach import der Persdaten" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "am ende werden die DSTNRK gese" &
            "tzt update script"
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(3, 141)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(131, 46)
        Me.Button28.TabIndex = 2
        Me.Button28.Text = "obsaria - updat der freien mitarbeiter"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'TabBuecher
        '
        Me.TabBuecher.Controls.Add(Me.TableLayoutPanel12)
        Me.TabBuecher.Location = New System.Drawing.Point(4, 22)
        Me.TabBuecher.Name = "TabBuecher"
        Me.TabBuecher.Size = New System.Drawing.Size(1065, 517)
        Me.TabBuecher.TabIndex = 11
        Me.TabBuecher.Text = "Buechermanagement"
        Me.TabBuecher.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel12
        '
        Me.TableLayoutPanel12.ColumnCount = 3
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel12.Controls.Add(Me.cmdBucherImport, 0, 0)
        Me.TableLayoutPanel12.Controls.Add(Me.TextBox20, 2, 0)
        Me.TableLayoutPanel12.Controls.Add(Me.Button7, 0, 1)
        Me.TableLayoutPanel12.Controls.Add(Me.Button43, 0, 2)
        Me.TableLayoutPanel12.Controls.Add(Me.tbimportBuchDraralio, 2, 2)
        Me.TableLayoutPanel12.Controls.Add(Me.TextBox31, 2, 1)
        Me.TableLayoutPanel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel12.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
        Me.TableLayoutPanel12.RowCount = 3
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 320.0!))
        Me.TableLayoutPanel12.Size = New System.Drawing.Size(1065, 517)
        Me.TableLayoutPanel12.TabIndex = 0
        '
        'cmdBucherImport
        '
        Me.cmdBucherImport.Location = New System.Drawing.Point(3, 3)
        Me.cmdBucherImport.Name = "cmdBucherImport"
        Me.cmdBucherImport.Size = New System.Drawing.Size(89, 42)
        Me.cmdBucherImport.TabIndex = 0
        Me.cmdBucherImport.Text = "Bücherimport LORVEMEX"
        Me.cmdBucherImport.UseVisualStyleBackColor = True
        '
        'TextBox20
        '
        Me.TextBox20.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox20.Location = New System.Drawing.Point(173, 3)
        Me.TextBox20.Multiline = True
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(889, 74)
        Me.TextBox20.TabIndex = 1
        Me.TextBox20.Text = resources.GetString("TextBox20.Text")
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(3, 83)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(101, 38)
        Me.Button7.TabIndex = 2
        Me.Button7.Text = "LORVEMEX Buchimport Kategorien"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(3, 200)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(101, 42)
        Me.Button43.TabIndex = 4
        Me.Button43.Text = "Buchdaten import DRARALIO"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'tbimportBuchDraralio
        '
        Me.tbimportBuchDraralio.Location = New System.Drawing.Point(173, 200)
        Me.tbimportBuchDraralio.Name = "tbimportBuchDraralio"
        Me.tbimportBuchDraralio.Size = New System.Drawing.Size(497, 20)
        Me.tbimportBuchDraralio.TabIndex = 5
        Me.tbimportBuchDraralio.Text = "D:\Firma\DRARALIO\Büchermanagement\KIJA_fertig1.xlsx"
        '
        'TextBox31
        '
        Me.TextBox31.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox31.Location = New System.Drawing.Point(173, 83)
        Me.TextBox31.Multiline = True
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(889, 76)
        Me.TextBox31.TabIndex = 3
        '
        'TabBrandschutz
        '
        Me.TabBrandschutz.Controls.Add(Me.TableLayoutPanel6)
        Me.TabBrandschutz.Location = New System.Drawing.Point(4, 22)
        Me.TabBrandschutz.Name = "TabBrandschutz"
        Me.TabBrandschutz.Padding = New System.Windows.Forms.Padding(3)
        Me.TabBrandschutz.Size = New System.Drawing.Size(1065, 517)
        Me.TabBrandschutz.TabIndex = 5
        Me.TabBrandschutz.Text = "Brandschutz"
        Me.TabBrandschutz.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.06897!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.93104!))
        Me.TableLayoutPanel6.Controls.Add(Me.TextBox6, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.cmdBrandschutz, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBox57, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Button24, 0, 1)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 2
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox6.Location = New System.Drawing.Point(130, 3)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(926, 249)
        Me.TextBox6.TabIndex = 4
        Me.TextBox6.Text = resources.GetString("TextBox6.Text")
        '
        'cmdBrandschutz
        '
        Me.cmdBrandschutz.Location = New System.Drawing.Point(3, 3)
        Me.cmdBrandschutz.Name = "cmdBrandschutz"
        Me.cmdBrandschutz.Size = New System.Drawing.Size(120, 39)
        Me.cmdBrandschutz.TabIndex = 0
        Me.cmdBrandschutz.Text = "Brandschutz Rundgang Abgleich"
        Me.cmdBrandschutz.UseVisualStyleBackColor = True
        '
        'TextBox57
        '
        Me.TextBox57.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox57.Location = New System.Drawing.Point(130, 258)
        Me.TextBox57.Multiline = True
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.ReadOnly = True
        Me.TextBox57.Size = New System.Drawing.Size(917, 250)
        Me.TextBox57.TabIndex = 5
        Me.TextBox57.Text = "Brandschutz import Mag.Salzburg  GK AM SBW"
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(3, 258)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(120, 52)
        Me.Button24.TabIndex = 6
        Me.Button24.Text = "Brandschutzimport Mag.Salzburg"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'TabDokumente
        '
        Me.TabDokumente.Controls.Add(Me.TableLayoutPanel4)
        Me.TabDokumente.Location = New System.Drawing.Point(4, 22)
        Me.TabDokumente.Name = "TabDokumente"
        Me.TabDokumente.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDokumente.Size = New System.Drawing.Size(1065, 517)
        Me.TabDokumente.TabIndex = 3
        Me.TabDokumente.Text = "Dokumente"
        Me.TabDokumente.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 157.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.TextBox11, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.cmdDocs, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBox9, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cmdDokUnterschriften, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBox10, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.cmdKunstgueterImport, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.cmdDokGroesse, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBox12, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Button38, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBox69, 1, 4)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 5
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox11.Location = New System.Drawing.Point(160, 163)
        Me.TextBox11.Multiline = True
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(881, 74)
        Me.TextBox11.TabIndex = 8
        Me.TextBox11.Text = resources.GetString("TextBox11.Text")
        '
        'cmdDocs
        '
        Me.cmdDocs.Location = New System.Drawing.Point(3, 3)
        Me.cmdDocs.Name = "cmdDocs"
        Me.cmdDocs.Size = New System.Drawing.Size(75, 23)
        Me.cmdDocs.TabIndex = 0
        Me.cmdDocs.Text = "Dokumente"
        Me.cmdDocs.UseVisualStyleBackColor = True
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox9.Location = New System.Drawing.Point(160, 3)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(896, 74)
        Me.TextBox9.TabIndex = 4
        Me.TextBox9.Text = "Es werden die Dokumente (Kategorie Mietflächenmanagement) aus der Datenbank ausge" &
            "lesen und vom Pfad in die Datenbank übernommen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdDokUnterschriften
        '
        Me.cmdDokUnterschriften.Location = New System.Drawing.Point(3, 83)
        Me.cmdDokUnterschriften.Name = "cmdDokUnterschriften"
        Me.cmdDokUnterschriften.Size = New System.Drawing.Size(142, 23)
        Me.cmdDokUnterschriften.TabIndex = 5
        Me.cmdDokUnterschriften.Text = "Unterschriftenimport (DB)"
        Me.cmdDokUnterschriften.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox10.Location = New System.Drawing.Point(160, 83)
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(896, 74)
        Me.TextBox10.TabIndex = 6
        Me.TextBox10.Text = resources.GetString("TextBox10.Text")
        '
        'cmdKunstgueterImport
        '
        Me.cmdKunstgueterImport.Location = New System.Drawing.Point(3, 163)
        Me.cmdKunstgueterImport.Name = "cmdKunstgueterImport"
        Me.cmdKunstgueterImport.Size = New System.Drawing.Size(142, 23)
        Me.cmdKunstgueterImport.TabIndex = 7
        Me.cmdKunstgueterImport.Text = "Kunstgüterimport (DB)"
        Me.cmdKunstgueterImport.UseVisualStyleBackColor = True
        '
        'cmdDokGroesse
        '
        Me.cmdDokGroesse.Location = New System.Drawing.Point(3, 243)
        Me.cmdDokGroesse.Name = "cmdDokGroesse"
        Me.cmdDokGroesse.Size = New System.Drawing.Size(142, 23)
        Me.cmdDokGroesse.TabIndex = 9
        Me.cmdDokGroesse.Text = "Größe Dokumente"
        Me.cmdDokGroesse.UseVisualStyleBackColor = True
        '
        'TextBox12
        '
        Me.TextBox12.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox12.Location = New System.Drawing.Point(160, 243)
        Me.TextBox12.Multiline = True
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(881, 38)
        Me.TextBox12.TabIndex = 10
        Me.TextBox12.Text = "Auslesen der Größe aller Dokumente die auf den Laufwerken liegen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(3, 287)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(130, 27)
        Me.Button38.TabIndex = 11
        Me.Button38.Text = "Import Dokumente LORVEMEX"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'TextBox69
        '
        Me.TextBox69.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox69.Location = New System.Drawing.Point(160, 287)
        Me.TextBox69.Multiline = True
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(881, 38)
        Me.TextBox69.TabIndex = 10
        Me.TextBox69.Text = "es werden aus der t_items_point alle ausgelesen mit gewerk_id 216 and end_date is" &
            " null-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-> schreiben in die ixdoc - t_doc_ext mit fixem Pfa" &
            "d der Dokumente " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabEnergie
        '
        Me.TabEnergie.Controls.Add(Me.TableLayoutPanel1)
        Me.TabEnergie.Location = New System.Drawing.Point(4, 22)
        Me.TabEnergie.Name = "TabEnergie"
        Me.TabEnergie.Padding = New System.Windows.Forms.Padding(3)
        Me.TabEnergie.Size = New System.Drawing.Size(1065, 517)
        Me.TabEnergie.TabIndex = 0
        Me.TabEnergie.Text = "Energiemanagement"
        Me.TabEnergie.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 975.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdKombiWeist, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdImportMagStRaltelix, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox8, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEnergieRaltelix, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox22, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Button21, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox55, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Button39, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox70, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Button44, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox73, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btBezugsgroesseDatumBis, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox75, 1, 6)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 111.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 108.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox4.Location = New System.Drawing.Point(178, 114)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(969, 27)
        Me.TextBox4.TabIndex = 3
        Me.TextBox4.Text = "Verbindungstest zum GLT-Server bei GarvaVo vorort" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdKombiWeist
        '
        Me.cmdKombiWeist.Location = New System.Drawing.Point(3, 3)
        Me.cmdKombiWeist.Name = "cmdKombiWeist"
        Me.cmdKombiWeist.Size = New System.Drawing.Size(133, 23)
        Me.cmdKombiWeist.TabIndex = 0
        Me.cmdKombiWeist.Text = "Import für GarvaVo"
        Me.cmdKombiWeist.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(178, 3)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(969, 105)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 114)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(133, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Verbindungstest"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmdImportMagStPoelten
        '
        Me.cmdImportMagStRaltelix.Location = New System.Drawing.Point(3, 147)
        Me.cmdImportMagStRaltelix.Name = "cmdImportMagStPoelten"
        Me.cmdImportMagStRaltelix.Size = New System.Drawing.Size(133, 23)
        Me.cmdImportMagStRaltelix.TabIndex = 4
        Me.cmdImportMagStRaltelix.Text = "Import Mag. St.Pölten"
        Me.cmdImportMagStRaltelix.UseVisualStyleBackColor = True
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox8.Location = New System.Drawing.Point(178, 147)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(969, 102)
        Me.TextBox8.TabIndex = 5
        Me.TextBox8.Text = resources.GetString("TextBox8.Text")
        '
        'cmdEnergiePoelten
        '
        Me.cmdEnergieRaltelix.Location = New System.Drawing.Point(3, 255)
        Me.cmdEnergieRaltelix.Name = "cmdEnergiePoelten"
        Me.cmdEnergieRaltelix.Size = New System.Drawing.Size(133, 40)
        Me.cmdEnergieRaltelix.TabIndex = 6
        Me.cmdEnergieRaltelix.Text = "Mag. St.Pölten Import Rundsteuergeräte"
        Me.cmdEnergieRaltelix.UseVisualStyleBackColor = True
        '
        'TextBox22
        '
        Me.TextBox22.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox22.Location = New System.Drawing.Point(178, 255)
        Me.TextBox22.Multiline = True
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(969, 79)
        Me.TextBox22.TabIndex = 7
        Me.TextBox22.Text = "nachträglicher Import für die Rundsteuergeräte" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "es werden die R" &
            "SE als eigene zähler angelegt und bei den ""dazugehörigen"" wird " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "das RSE als ""Subz" &
            "ähler von"" definiert "
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(3, 340)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(133, 52)
        Me.Button21.TabIndex = 8
        Me.Button21.Text = "DRARALIO- ZählerbeginnDatum"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'TextBox55
        '
        Me.TextBox55.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox55.Location = New System.Drawing.Point(178, 340)
        Me.TextBox55.Multiline = True
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(878, 60)
        Me.TextBox55.TabIndex = 9
        Me.TextBox55.Text = resources.GetString("TextBox55.Text")
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(3, 406)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(133, 46)
        Me.Button39.TabIndex = 10
        Me.Button39.Text = "Button39"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'TextBox70
        '
        Me.TextBox70.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox70.Location = New System.Drawing.Point(178, 406)
        Me.TextBox70.Multiline = True
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(878, 22)
        Me.TextBox70.TabIndex = 9
        Me.TextBox70.Text = "hgt - statiionen - die fehlenden hgts in die t_em_hgt schreiben und in der t_em_e" &
            "bb die neuen werte reinschreiben" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(3, 510)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(133, 2)
        Me.Button44.TabIndex = 11
        Me.Button44.Text = "DRARALIO_HGT"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'TextBox73
        '
        Me.TextBox73.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox73.Location = New System.Drawing.Point(178, 510)
        Me.TextBox73.Multiline = True
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(878, 2)
        Me.TextBox73.TabIndex = 9
        Me.TextBox73.Text = "hgt - statiionen -die bezeichnung in der t_em_hgt und t_em_ebb umdrehen lt. dem " &
            "excel  ""klimadaten Staionsliste ZAMG"""
        '
        'btBezugsgroesseDatumBis
        '
        Me.btBezugsgroesseDatumBis.Location = New System.Drawing.Point(3, 458)
        Me.btBezugsgroesseDatumBis.Name = "btBezugsgroesseDatumBis"
        Me.btBezugsgroesseDatumBis.Size = New System.Drawing.Size(169, 30)
        Me.btBezugsgroesseDatumBis.TabIndex = 12
        Me.btBezugsgroesseDatumBis.Text = "DatumBis Bezugsgrößen"
        Me.btBezugsgroesseDatumBis.UseVisualStyleBackColor = True
        '
        'TextBox75
        '
        Me.TextBox75.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox75.Location = New System.Drawing.Point(178, 458)
        Me.TextBox75.Multiline = True
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(878, 46)
        Me.TextBox75.TabIndex = 13
        Me.TextBox75.Text = "Passt das DatumBis entsprechend dem DatumVon Wert des nächsten Elementes an (Datu" &
            "m -1) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sollte es kein nachfolgendes Element geben, wird das DatumBis nicht ge" &
            "ändert"
        '
        'TabFirma
        '
        Me.TabFirma.Controls.Add(Me.TableLayoutPanel13)
        Me.TabFirma.Location = New System.Drawing.Point(4, 22)
        Me.TabFirma.Name = "TabFirma"
        Me.TabFirma.Padding = New System.Windows.Forms.Padding(3)
        Me.TabFirma.Size = New System.Drawing.Size(1065, 517)
        Me.TabFirma.TabIndex = 12
        Me.TabFirma.Text = "Firmen"
        Me.TabFirma.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel13
        '
        Me.TableLayoutPanel13.ColumnCount = 2
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 137.0!))
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel13.Controls.Add(Me.TextBox49, 1, 4)
        Me.TableLayoutPanel13.Controls.Add(Me.TextBox28, 1, 3)
        Me.TableLayoutPanel13.Controls.Add(Me.TextBox26, 1, 1)
        Me.TableLayoutPanel13.Controls.Add(Me.cmdImportFirmenSparkasseEigentuemer, 0, 1)
        Me.TableLayoutPanel13.Controls.Add(Me.cmdImportFirmenSparkasse, 0, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.TextBox25, 1, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.cmdFirmeToPerson, 0, 2)
        Me.TableLayoutPanel13.Controls.Add(Me.TextBox27, 1, 2)
        Me.TableLayoutPanel13.Controls.Add(Me.cmdFirmenNachziehen, 0, 3)
        Me.TableLayoutPanel13.Controls.Add(Me.Button15, 0, 4)
        Me.TableLayoutPanel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel13.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
        Me.TableLayoutPanel13.RowCount = 5
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 126.0!))
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel13.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel13.TabIndex = 0
        '
        'TextBox49
        '
        Me.TextBox49.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox49.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox49.Location = New System.Drawing.Point(140, 316)
        Me.TextBox49.Multiline = True
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox49.Size = New System.Drawing.Size(916, 192)
        Me.TextBox49.TabIndex = 9
        Me.TextBox49.Text = "Update Firmendaten Sparkasse" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "firmenbuchnummer , kundenk" &
            "urzbezeichnujng,betreuer,Aktive Geschäftsbeziehung" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TextBox28
        '
        Me.TextBox28.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox28.Location = New System.Drawing.Point(140, 190)
        Me.TextBox28.Multiline = True
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox28.Size = New System.Drawing.Size(916, 120)
        Me.TextBox28.TabIndex = 7
        Me.TextBox28.Text = resources.GetString("TextBox28.Text")
        '
        'TextBox26
        '
        Me.TextBox26.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox26.Location = New System.Drawing.Point(140, 63)
        Me.TextBox26.Multiline = True
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(916, 54)
        Me.TextBox26.TabIndex = 3
        Me.TextBox26.Text = resources.GetString("TextBox26.Text")
        '
        'cmdImportFirmenSparkasseEigentuemer
        '
        Me.cmdImportFirmenSparkasseEigentuemer.Location = New System.Drawing.Point(3, 63)
        Me.cmdImportFirmenSparkasseEigentuemer.Name = "cmdImportFirmenSparkasseEigentuemer"
        Me.cmdImportFirmenSparkasseEigentuemer.Size = New System.Drawing.Size(131, 37)
        Me.cmdImportFirmenSparkasseEigentuemer.TabIndex = 2
        Me.cmdImportFirmenSparkasseEigentuemer.Text = "Sparkasse Firmenimport Eigentümer"
        Me.cmdImportFirmenSparkasseEigentuemer.UseVisualStyleBackColor = True
        '
        'cmdImportFirmenSparkasse
        '
        Me.cmdImportFirmenSparkasse.Location = New System.Drawing.Point(3, 3)
        Me.cmdImportFirmenSparkasse.Name = "cmdImportFirmenSparkasse"
        Me.cmdImportFirmenSparkasse.Size = New System.Drawing.Size(131, 37)
        Me.cmdImportFirmenSparkasse.TabIndex = 0
        Me.cmdImportFirmenSparkasse.Text = "Sparkasse Firmenimport Vermieter"
        Me.cmdImportFirmenSparkasse.UseVisualStyleBackColor = True
        '
        'TextBox25
        '
        Me.TextBox25.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox25.Location = New System.Drawing.Point(140, 3)
        Me.TextBox25.Multiline = True
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(916, 54)
        Me.TextBox25.TabIndex = 1
        Me.TextBox25.Text = "Import Excel von Firmen Sparkasse OÖ " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vermieter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "vorhandene Eingaben werden " &
            "gelöscht" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdFirmeToPerson
        '
        Me.cmdFirmeToPerson.Location = New System.Drawing.Point(3, 123)
        Me.cmdFirmeToPerson.Name = "cmdFirmeToPerson"
        Me.cmdFirmeToPerson.Size = New System.Drawing.Size(131, 47)
        Me.cmdFirmeToPerson.TabIndex = 4
        Me.cmdFirmeToPerson.Text = "Firmen in Personalverwaltung übernehmen"
        Me.cmdFirmeToPerson.UseVisualStyleBackColor = True
        '
        'TextBox27
        '
        Me.TextBox27.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox27.Location = New System.Drawing.Point(140, 123)
        Me.TextBox27.Multiline = True
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox27.Size = New System.Drawing.Size(916, 61)
        Me.TextBox27.TabIndex = 5
        Me.TextBox27.Text = resources.GetString("TextBox27.Text")
        '
        'cmdFirmenNachziehen
        '
        Me.cmdFirmenNachziehen.Location = New System.Drawing.Point(3, 190)
        Me.cmdFirmenNachziehen.Name = "cmdFirmenNachziehen"
        Me.cmdFirmenNachziehen.Size = New System.Drawing.Size(131, 43)
        Me.cmdFirmenNachziehen.TabIndex = 6
        Me.cmdFirmenNachziehen.Text = "Firmen nachziehen die nicht angelegt wurde"
        Me.cmdFirmenNachziehen.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(3, 316)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(131, 56)
        Me.Button15.TabIndex = 8
        Me.Button15.Text = "Firnem update Sparkasse"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'TabFlaeche
        '
        Me.TabFlaeche.Controls.Add(Me.TableLayoutPanel17)
        Me.TabFlaeche.Location = New System.Drawing.Point(4, 22)
        Me.TabFlaeche.Name = "TabFlaeche"
        Me.TabFlaeche.Size = New System.Drawing.Size(1065, 517)
        Me.TabFlaeche.TabIndex = 16
        Me.TabFlaeche.Text = "Flächenmanagement"
        Me.TabFlaeche.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel17
        '
        Me.TableLayoutPanel17.ColumnCount = 2
        Me.TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.2723!))
        Me.TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 85.7277!))
        Me.TableLayoutPanel17.Controls.Add(Me.TextBox39, 1, 0)
        Me.TableLayoutPanel17.Controls.Add(Me.cmdSparkasseUdateFlaeche, 0, 0)
        Me.TableLayoutPanel17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel17.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel17.Name = "TableLayoutPanel17"
        Me.TableLayoutPanel17.RowCount = 2
        Me.TableLayoutPanel17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel17.Size = New System.Drawing.Size(1065, 517)
        Me.TableLayoutPanel17.TabIndex = 0
        '
        'TextBox39
        '
        Me.TextBox39.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox39.Location = New System.Drawing.Point(154, 3)
        Me.TextBox39.Multiline = True
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(908, 252)
        Me.TextBox39.TabIndex = 1
        Me.TextBox39.Text = "Import der Flächenzuweisungen von denen es noch keine Zuweisung gibt " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "nac" &
            "h einer Liste die wir von Sparkasse übermittelt bekommen haben" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ACHTUNG LIEGENSCHAFT und VE" &
            "RSION gehören eingestellt "
        '
        'cmdSparkasseUdateFlaeche
        '
        Me.cmdSparkasseUdateFlaeche.Location = New System.Drawing.Point(3, 3)
        Me.cmdSparkasseUdateFlaeche.Name = "cmdSparkasseUdateFlaeche"
        Me.cmdSparkasseUdateFlaeche.Size = New System.Drawing.Size(145, 42)
        Me.cmdSparkasseUdateFlaeche.TabIndex = 2
        Me.cmdSparkasseUdateFlaeche.Text = "Sparkasse Update Flächenmangement"
        Me.cmdSparkasseUdateFlaeche.UseVisualStyleBackColor = True
        '
        'TabInventar
        '
        Me.TabInventar.Controls.Add(Me.TableLayoutPanel20)
        Me.TabInventar.Location = New System.Drawing.Point(4, 22)
        Me.TabInventar.Name = "TabInventar"
        Me.TabInventar.Size = New System.Drawing.Size(1065, 517)
        Me.TabInventar.TabIndex = 19
        Me.TabInventar.Text = "Inventarmanagement"
        Me.TabInventar.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel20
        '
        Me.TableLayoutPanel20.ColumnCount = 2
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.92488!))
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 88.07512!))
        Me.TableLayoutPanel20.Controls.Add(Me.Button13, 0, 0)
        Me.TableLayoutPanel20.Controls.Add(Me.TextBox47, 1, 0)
        Me.TableLayoutPanel20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel20.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel20.Name = "TableLayoutPanel20"
        Me.TableLayoutPanel20.RowCount = 2
        Me.TableLayoutPanel20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.40812!))
        Me.TableLayoutPanel20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 82.59187!))
        Me.TableLayoutPanel20.Size = New System.Drawing.Size(1065, 517)
        Me.TableLayoutPanel20.TabIndex = 0
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(3, 3)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(106, 55)
        Me.Button13.TabIndex = 0
        Me.Button13.Text = "Inventar SZL"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'TextBox47
        '
        Me.TextBox47.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox47.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox47.Location = New System.Drawing.Point(129, 3)
        Me.TextBox47.Multiline = True
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.ReadOnly = True
        Me.TextBox47.Size = New System.Drawing.Size(933, 83)
        Me.TextBox47.TabIndex = 1
        Me.TextBox47.Text = "Import der Inventarliste vom SZL" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "es werden keine daten eingefügt sondern nur " &
            "upgedatet(beschreibung, beschreibung 2 und die rkvid zuweisung)"
        '
        'TabKostenstelle
        '
        Me.TabKostenstelle.Controls.Add(Me.TableLayoutPanel14)
        Me.TabKostenstelle.Location = New System.Drawing.Point(4, 22)
        Me.TabKostenstelle.Name = "TabKostenstelle"
        Me.TabKostenstelle.Padding = New System.Windows.Forms.Padding(3)
        Me.TabKostenstelle.Size = New System.Drawing.Size(1065, 517)
        Me.TabKostenstelle.TabIndex = 13
        Me.TabKostenstelle.Text = "Kostenstellen"
        Me.TabKostenstelle.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel14
        '
        Me.TableLayoutPanel14.ColumnCount = 2
        Me.TableLayoutPanel14.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.31418!))
        Me.TableLayoutPanel14.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 86.68582!))
        Me.TableLayoutPanel14.Controls.Add(Me.TextBox37, 1, 1)
        Me.TableLayoutPanel14.Controls.Add(Me.Button5, 0, 0)
        Me.TableLayoutPanel14.Controls.Add(Me.TextBox30, 1, 0)
        Me.TableLayoutPanel14.Controls.Add(Me.Button6, 0, 1)
        Me.TableLayoutPanel14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel14.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel14.Name = "TableLayoutPanel14"
        Me.TableLayoutPanel14.RowCount = 3
        Me.TableLayoutPanel14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.TableLayoutPanel14.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel14.TabIndex = 0
        '
        'TextBox37
        '
        Me.TextBox37.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox37.Location = New System.Drawing.Point(143, 196)
        Me.TextBox37.Multiline = True
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(913, 187)
        Me.TextBox37.TabIndex = 3
        Me.TextBox37.Text = resources.GetString("TextBox37.Text")
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(3, 3)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(112, 40)
        Me.Button5.TabIndex = 0
        Me.Button5.Text = "Kostenstellen Leoben"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TextBox30
        '
        Me.TextBox30.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox30.Location = New System.Drawing.Point(143, 3)
        Me.TextBox30.Multiline = True
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(913, 187)
        Me.TextBox30.TabIndex = 1
        Me.TextBox30.Text = "import leonding kostenstellen"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(3, 196)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(112, 48)
        Me.Button6.TabIndex = 2
        Me.Button6.Text = "TORRETEC_Drucker kostenstellen"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'TabLiegenschaft
        '
        Me.TabLiegenschaft.Controls.Add(Me.TableLayoutPanel5)
        Me.TabLiegenschaft.Location = New System.Drawing.Point(4, 22)
        Me.TabLiegenschaft.Name = "TabLiegenschaft"
        Me.TabLiegenschaft.Size = New System.Drawing.Size(1065, 517)
        Me.TabLiegenschaft.TabIndex = 4
        Me.TabLiegenschaft.Text = "Liegenschaft"
        Me.TabLiegenschaft.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.66667!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.33333!))
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox34, 1, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox14, 1, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.Button2, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox5, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.cmdLiegSolvalix, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox15, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.cmdImportLiegSparkasseOOE, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox32, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.FlowLayoutPanel2, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Button9, 0, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox43, 1, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.cmdBrunnenImport, 0, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.Button23, 0, 6)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox56, 1, 6)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 7
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 147.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(1065, 517)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'TextBox34
        '
        Me.TextBox34.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox34.Location = New System.Drawing.Point(137, 321)
        Me.TextBox34.Multiline = True
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(925, 77)
        Me.TextBox34.TabIndex = 12
        Me.TextBox34.Text = resources.GetString("TextBox34.Text")
        '
        'TextBox14
        '
        Me.TextBox14.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox14.Location = New System.Drawing.Point(137, 313)
        Me.TextBox14.Multiline = True
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(925, 2)
        Me.TextBox14.TabIndex = 5
        Me.TextBox14.Text = "import für jaltaza aus dem excel in eine tabelle(ImportSOLVALIX)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mit dieser tabelle wird der An" &
            "lagenimport durchgeführt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Import starten"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox5.Location = New System.Drawing.Point(137, 3)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(925, 74)
        Me.TextBox5.TabIndex = 3
        Me.TextBox5.Text = resources.GetString("TextBox5.Text")
        '
        'cmdLiegSolvalix
        '
        Me.cmdLiegSolvalix.Location = New System.Drawing.Point(3, 313)
        Me.cmdLiegSolvalix.Name = "cmdLiegSolvalix"
        Me.cmdLiegSolvalix.Size = New System.Drawing.Size(75, 2)
        Me.cmdLiegSolvalix.TabIndex = 4
        Me.cmdLiegSolvalix.Text = "Jaltaza Import"
        Me.cmdLiegSolvalix.UseVisualStyleBackColor = True
        '
        'TextBox15
        '
        Me.TextBox15.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox15.Location = New System.Drawing.Point(137, 230)
        Me.TextBox15.Multiline = True
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(925, 77)
        Me.TextBox15.TabIndex = 6
        Me.TextBox15.Text = "Import von Exel in die liegenschafts und objektstruktur" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mit eintrag der objekt" &
            "verantwortlichen. diese müssen aber bereits angelegt sein und werden fix abgefragt"
        '
        'cmdImportLiegSparkasseOOE
        '
        Me.cmdImportLiegSparkasseOOE.Location = New System.Drawing.Point(3, 230)
        Me.cmdImportLiegSparkasseOOE.Name = "cmdImportLiegSparkasseOOE"
        Me.cmdImportLiegSparkasseOOE.Size = New System.Drawing.Size(127, 35)
        Me.cmdImportLiegSparkasseOOE.TabIndex = 7
        Me.cmdImportLiegSparkasseOOE.Text = "Liegenschaftsimport Sparkasse OÖ"
        Me.cmdImportLiegSparkasseOOE.UseVisualStyleBackColor = True
        '
        'TextBox32
        '
        Me.TextBox32.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox32.Location = New System.Drawing.Point(137, 83)
        Me.TextBox32.Multiline = True
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(925, 141)
        Me.TextBox32.TabIndex = 9
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.Button8)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdImportSteyrLieg)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button10)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 83)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(128, 141)
        Me.FlowLayoutPanel2.TabIndex = 10
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(3, 3)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(111, 23)
        Me.Button8.TabIndex = 8
        Me.Button8.Text = "Import Lieg Steyr"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'cmdImportSteyrLieg
        '
        Me.cmdImportSteyrLieg.Location = New System.Drawing.Point(3, 32)
        Me.cmdImportSteyrLieg.Name = "cmdImportSteyrLieg"
        Me.cmdImportSteyrLieg.Size = New System.Drawing.Size(111, 42)
        Me.cmdImportSteyrLieg.TabIndex = 9
        Me.cmdImportSteyrLieg.Text = "Import LiegSteyr zweites Tabblatt"
        Me.cmdImportSteyrLieg.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(3, 80)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(124, 40)
        Me.Button10.TabIndex = 10
        Me.Button10.Text = "Import liegenschaften öffentliches gut"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(3, 321)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(114, 43)
        Me.Button9.TabIndex = 11
        Me.Button9.Text = "Liegimport Mag Salzburg"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'TextBox43
        '
        Me.TextBox43.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox43.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox43.Location = New System.Drawing.Point(137, 404)
        Me.TextBox43.Multiline = True
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(925, 66)
        Me.TextBox43.TabIndex = 13
        Me.TextBox43.Text = "Insert/bzw. update der liegenschaften/brunnen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "scr" &
            "ipt kann öfters ausgeführt werden "
        '
        'cmdBrunnenImport
        '
        Me.cmdBrunnenImport.Location = New System.Drawing.Point(3, 404)
        Me.cmdBrunnenImport.Name = "cmdBrunnenImport"
        Me.cmdBrunnenImport.Size = New System.Drawing.Size(127, 59)
        Me.cmdBrunnenImport.TabIndex = 14
        Me.cmdBrunnenImport.Text = "Mag. Salzburg Brunnenupdate"
        Me.cmdBrunnenImport.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(3, 476)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(127, 38)
        Me.Button23.TabIndex = 15
        Me.Button23.Text = "Mag.Salzburg Liegupdate"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'TextBox56
        '
        Me.TextBox56.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox56.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox56.Location = New System.Drawing.Point(137, 476)
        Me.TextBox56.Multiline = True
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(925, 38)
        Me.TextBox56.TabIndex = 16
        Me.TextBox56.Text = "Liegenschaftsupdate für objekttyp 50"
        '
        'TabMiete
        '
        Me.TabMiete.Controls.Add(Me.TableLayoutPanel8)
        Me.TabMiete.Location = New System.Drawing.Point(4, 22)
        Me.TabMiete.Name = "TabMiete"
        Me.TabMiete.Size = New System.Drawing.Size(1065, 517)
        Me.TabMiete.TabIndex = 7
        Me.TabMiete.Text = "Mietflächenmanagement"
        Me.TabMiete.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.66667!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.33334!))
        Me.TableLayoutPanel8.Controls.Add(Me.TextBox42, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.TextBox13, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.cmdMieter, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.cmdImportMieterMagSalzburg, 0, 1)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 2
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 34.53947!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 65.46053!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(1065, 517)
        Me.TableLayoutPanel8.TabIndex = 1
        '
        'TextBox42
        '
        Me.TextBox42.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox42.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox42.Location = New System.Drawing.Point(137, 181)
        Me.TextBox42.Multiline = True
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(925, 333)
        Me.TextBox42.TabIndex = 6
        Me.TextBox42.Text = "Import xls vom Mag.Salzburg" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Angelegt werden Areal, Mieter und die " &
            "Zuweisung zwischen beiden"
        '
        'TextBox13
        '
        Me.TextBox13.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox13.Location = New System.Drawing.Point(137, 3)
        Me.TextBox13.Multiline = True
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(925, 172)
        Me.TextBox13.TabIndex = 3
        Me.TextBox13.Text = resources.GetString("TextBox13.Text")
        '
        'cmdMieter
        '
        Me.cmdMieter.Location = New System.Drawing.Point(3, 3)
        Me.cmdMieter.Name = "cmdMieter"
        Me.cmdMieter.Size = New System.Drawing.Size(107, 23)
        Me.cmdMieter.TabIndex = 4
        Me.cmdMieter.Text = "Miete Leonding"
        Me.cmdMieter.UseVisualStyleBackColor = True
        '
        'cmdImportMieterMagSalzburg
        '
        Me.cmdImportMieterMagSalzburg.Location = New System.Drawing.Point(3, 181)
        Me.cmdImportMieterMagSalzburg.Name = "cmdImportMieterMagSalzburg"
        Me.cmdImportMieterMagSalzburg.Size = New System.Drawing.Size(107, 52)
        Me.cmdImportMieterMagSalzburg.TabIndex = 5
        Me.cmdImportMieterMagSalzburg.Text = "Import Mieter Mag. Salzburg"
        Me.cmdImportMieterMagSalzburg.UseVisualStyleBackColor = True
        '
        'TabObjekt
        '
        Me.TabObjekt.Controls.Add(Me.TableLayoutPanel18)
        Me.TabObjekt.Location = New System.Drawing.Point(4, 22)
        Me.TabObjekt.Name = "TabObjekt"
        Me.TabObjekt.Padding = New System.Windows.Forms.Padding(3)
        Me.TabObjekt.Size = New System.Drawing.Size(1065, 517)
        Me.TabObjekt.TabIndex = 17
        Me.TabObjekt.Text = "Objektmanagement"
        Me.TabObjekt.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel18
        '
        Me.TableLayoutPanel18.ColumnCount = 2
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.93673!))
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.06327!))
        Me.TableLayoutPanel18.Controls.Add(Me.TextBox45, 1, 1)
        Me.TableLayoutPanel18.Controls.Add(Me.cmdObjektverantwortliche, 0, 0)
        Me.TableLayoutPanel18.Controls.Add(Me.TextBox38, 1, 0)
        Me.TableLayoutPanel18.Controls.Add(Me.cmdImportBrunnenObjekt, 0, 1)
        Me.TableLayoutPanel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel18.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel18.Name = "TableLayoutPanel18"
        Me.TableLayoutPanel18.RowCount = 3
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 18.19961!))
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 81.80039!))
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 152.0!))
        Me.TableLayoutPanel18.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel18.TabIndex = 0
        '
        'TextBox45
        '
        Me.TextBox45.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox45.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox45.Location = New System.Drawing.Point(139, 68)
        Me.TextBox45.Multiline = True
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.ReadOnly = True
        Me.TextBox45.Size = New System.Drawing.Size(917, 287)
        Me.TextBox45.TabIndex = 3
        Me.TextBox45.Text = "Import der objektverantwortlichen für die brunnen"
        '
        'cmdObjektverantwortliche
        '
        Me.cmdObjektverantwortliche.Location = New System.Drawing.Point(3, 3)
        Me.cmdObjektverantwortliche.Name = "cmdObjektverantwortliche"
        Me.cmdObjektverantwortliche.Size = New System.Drawing.Size(130, 49)
        Me.cmdObjektverantwortliche.TabIndex = 0
        Me.cmdObjektverantwortliche.Text = "Objektverantwortliche anlegen Mag. Salzburg"
        Me.cmdObjektverantwortliche.UseVisualStyleBackColor = True
        '
        'TextBox38
        '
        Me.TextBox38.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox38.Location = New System.Drawing.Point(139, 3)
        Me.TextBox38.Multiline = True
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.ReadOnly = True
        Me.TextBox38.Size = New System.Drawing.Size(917, 59)
        Me.TextBox38.TabIndex = 1
        Me.TextBox38.Text = "Objektverantwortlichen für die liegids 012,013,015,024 nachziehen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdImportBrunnenObjekt
        '
        Me.cmdImportBrunnenObjekt.Location = New System.Drawing.Point(3, 68)
        Me.cmdImportBrunnenObjekt.Name = "cmdImportBrunnenObjekt"
        Me.cmdImportBrunnenObjekt.Size = New System.Drawing.Size(130, 49)
        Me.cmdImportBrunnenObjekt.TabIndex = 2
        Me.cmdImportBrunnenObjekt.Text = "Mag. Salzburg Brunnenimport Obj"
        Me.cmdImportBrunnenObjekt.UseVisualStyleBackColor = True
        '
        'TabPerson
        '
        Me.TabPerson.Controls.Add(Me.TableLayoutPanel7)
        Me.TabPerson.Location = New System.Drawing.Point(4, 22)
        Me.TabPerson.Name = "TabPerson"
        Me.TabPerson.Size = New System.Drawing.Size(1065, 517)
        Me.TabPerson.TabIndex = 6
        Me.TabPerson.Text = "Personalmanagement"
        Me.TabPerson.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.66667!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 85.33334!))
        Me.TableLayoutPanel7.Controls.Add(Me.TextBox48, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBox21, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBox7, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Button3, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.cmdPersSparkasse, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.cmdPersImportOBSARIA, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBox46, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Button14, 0, 2)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 4
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(1065, 517)
        Me.TableLayoutPanel7.TabIndex = 0
        '
        'TextBox48
        '
        Me.TextBox48.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox48.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox48.Location = New System.Drawing.Point(159, 339)
        Me.TextBox48.Multiline = True
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(903, 90)
        Me.TextBox48.TabIndex = 12
        Me.TextBox48.Text = "import von kürzel zu mitarbeiter --> update wo die pnr gefunden wird, wird das kü" &
            "rzel eingetragen"
        '
        'TextBox21
        '
        Me.TextBox21.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox21.Location = New System.Drawing.Point(159, 171)
        Me.TextBox21.Multiline = True
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(903, 162)
        Me.TextBox21.TabIndex = 7
        Me.TextBox21.Text = "wird jetzt über die standardschnittstelle gemacht"
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox7.Location = New System.Drawing.Point(159, 3)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(903, 162)
        Me.TextBox7.TabIndex = 5
        Me.TextBox7.Text = "frü Mag. Linz es wurden die ausdat gelöscht(unabsichtlich von mir bei einem updat" &
            "e Script)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "diese script stelle  mir von einer sicherung updatescripts her für das " &
            "ausdat"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(3, 3)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Pers Mag. Linz"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'cmdPersSparkasse
        '
        Me.cmdPersSparkasse.Location = New System.Drawing.Point(3, 171)
        Me.cmdPersSparkasse.Name = "cmdPersSparkasse"
        Me.cmdPersSparkasse.Size = New System.Drawing.Size(135, 45)
        Me.cmdPersSparkasse.TabIndex = 8
        Me.cmdPersSparkasse.Text = "Personenimport für Sparkasse OÖ"
        Me.cmdPersSparkasse.UseVisualStyleBackColor = True
        '
        'cmdPersImportOBSARIA
        '
        Me.cmdPersImportOBSARIA.Location = New System.Drawing.Point(3, 435)
        Me.cmdPersImportOBSARIA.Name = "cmdPersImportOBSARIA"
        Me.cmdPersImportOBSARIA.Size = New System.Drawing.Size(135, 45)
        Me.cmdPersImportOBSARIA.TabIndex = 9
        Me.cmdPersImportOBSARIA.Text = "Perssonenimport OBSARIA"
        Me.cmdPersImportOBSARIA.UseVisualStyleBackColor = True
        '
        'TextBox46
        '
        Me.TextBox46.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox46.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox46.Location = New System.Drawing.Point(159, 435)
        Me.TextBox46.Multiline = True
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(903, 79)
        Me.TextBox46.TabIndex = 10
        Me.TextBox46.Text = resources.GetString("TextBox46.Text")
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(3, 339)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(135, 55)
        Me.Button14.TabIndex = 11
        Me.Button14.Text = "Sparkasse Kürzelimport"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'TabProzessdokumente
        '
        Me.TabProzessdokumente.Controls.Add(Me.TableLayoutPanel11)
        Me.TabProzessdokumente.Location = New System.Drawing.Point(4, 22)
        Me.TabProzessdokumente.Name = "TabProzessdokumente"
        Me.TabProzessdokumente.Size = New System.Drawing.Size(1065, 517)
        Me.TabProzessdokumente.TabIndex = 10
        Me.TabProzessdokumente.Text = "Prozessdokumente"
        Me.TabProzessdokumente.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel11
        '
        Me.TableLayoutPanel11.ColumnCount = 2
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 153.0!))
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel11.Controls.Add(Me.TextBox51, 0, 4)
        Me.TableLayoutPanel11.Controls.Add(Me.cmdProcessDokumenteZuw, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.TextBox19, 1, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.cmdImportVertraege, 0, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.TextBox23, 1, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.FlowLayoutPanel1, 0, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.TextBox24, 1, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.TextBox40, 1, 3)
        Me.TableLayoutPanel11.Controls.Add(Me.Button12, 0, 3)
        Me.TableLayoutPanel11.Controls.Add(Me.Button17, 0, 4)
        Me.TableLayoutPanel11.Controls.Add(Me.Button18, 0, 5)
        Me.TableLayoutPanel11.Controls.Add(Me.TextBox52, 1, 5)
        Me.TableLayoutPanel11.Controls.Add(Me.Button27, 0, 6)
        Me.TableLayoutPanel11.Controls.Add(Me.TextBox60, 1, 6)
        Me.TableLayoutPanel11.Controls.Add(Me.TextBox61, 1, 7)
        Me.TableLayoutPanel11.Controls.Add(Me.Button29, 0, 7)
        Me.TableLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 8
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 62.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(1065, 517)
        Me.TableLayoutPanel11.TabIndex = 0
        '
        'TextBox51
        '
        Me.TextBox51.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox51.Location = New System.Drawing.Point(156, 266)
        Me.TextBox51.Multiline = True
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(906, 26)
        Me.TextBox51.TabIndex = 11
        Me.TextBox51.Text = "Erstimport für VELDATEC der Vertragsdaten"
        '
        'cmdProcessDokumenteZuw
        '
        Me.cmdProcessDokumenteZuw.Location = New System.Drawing.Point(3, 3)
        Me.cmdProcessDokumenteZuw.Name = "cmdProcessDokumenteZuw"
        Me.cmdProcessDokumenteZuw.Size = New System.Drawing.Size(114, 41)
        Me.cmdProcessDokumenteZuw.TabIndex = 0
        Me.cmdProcessDokumenteZuw.Text = "Update ProzessDokumente"
        Me.cmdProcessDokumenteZuw.UseVisualStyleBackColor = True
        '
        'TextBox19
        '
        Me.TextBox19.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox19.Location = New System.Drawing.Point(156, 3)
        Me.TextBox19.Multiline = True
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(906, 56)
        Me.TextBox19.TabIndex = 1
        Me.TextBox19.Text = "Funktion Prozessdokumente Speichern in die Zuweisungstabelle welche allg. Dokumen" &
            "te wurden dem Vertrag zugeordnet (catid 1350 und 1360)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tabelle t_pm_doc_zuw wird vor" &
            "her gelöscht" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdImportVertraege
        '
        Me.cmdImportVertraege.Location = New System.Drawing.Point(3, 65)
        Me.cmdImportVertraege.Name = "cmdImportVertraege"
        Me.cmdImportVertraege.Size = New System.Drawing.Size(114, 40)
        Me.cmdImportVertraege.TabIndex = 2
        Me.cmdImportVertraege.Text = "Import Verträge Sparkasse OOE"
        Me.cmdImportVertraege.UseVisualStyleBackColor = True
        '
        'TextBox23
        '
        Me.TextBox23.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox23.Location = New System.Drawing.Point(156, 65)
        Me.TextBox23.Multiline = True
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(906, 40)
        Me.TextBox23.TabIndex = 3
        Me.TextBox23.Text = "Erstübernahme verträge sparkasse  ooe"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdFiktiveLiegenschaft)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdPfadLiegenschaft)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 111)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(147, 99)
        Me.FlowLayoutPanel1.TabIndex = 6
        '
        'cmdFiktiveLiegenschaft
        '
        Me.cmdFiktiveLiegenschaft.Location = New System.Drawing.Point(3, 3)
        Me.cmdFiktiveLiegenschaft.Name = "cmdFiktiveLiegenschaft"
        Me.cmdFiktiveLiegenschaft.Size = New System.Drawing.Size(144, 52)
        Me.cmdFiktiveLiegenschaft.TabIndex = 4
        Me.cmdFiktiveLiegenschaft.Text = "Ändern der Dokumente von 000977 auf fixedpath"
        Me.cmdFiktiveLiegenschaft.UseVisualStyleBackColor = True
        '
        'cmdPfadLiegenschaft
        '
        Me.cmdPfadLiegenschaft.Location = New System.Drawing.Point(3, 61)
        Me.cmdPfadLiegenschaft.Name = "cmdPfadLiegenschaft"
        Me.cmdPfadLiegenschaft.Size = New System.Drawing.Size(144, 27)
        Me.cmdPfadLiegenschaft.TabIndex = 6
        Me.cmdPfadLiegenschaft.Text = "Fiktive Liegenschaft öffnen"
        Me.cmdPfadLiegenschaft.UseVisualStyleBackColor = True
        '
        'TextBox24
        '
        Me.TextBox24.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox24.Location = New System.Drawing.Point(156, 111)
        Me.TextBox24.Multiline = True
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(906, 99)
        Me.TextBox24.TabIndex = 5
        Me.TextBox24.Text = resources.GetString("TextBox24.Text")
        '
        'TextBox40
        '
        Me.TextBox40.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox40.Location = New System.Drawing.Point(156, 216)
        Me.TextBox40.Multiline = True
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(906, 44)
        Me.TextBox40.TabIndex = 7
        Me.TextBox40.Text = "einfügen des akonto Sparkasse" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "im prozessmanagement - aufgrund de" &
            "r liegenschaft/liegenschaftszuweisung vom vertrag" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "aks nummer im excel bzw. im liege" &
            "nschaftsmodul" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(3, 216)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(114, 34)
        Me.Button12.TabIndex = 9
        Me.Button12.Text = "akonto sparkasse"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(3, 266)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(114, 26)
        Me.Button17.TabIndex = 10
        Me.Button17.Text = "Vertärge für VELDATEC"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(3, 298)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(114, 40)
        Me.Button18.TabIndex = 12
        Me.Button18.Text = "VELDATEC - setzen von refjahr-monat"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'TextBox52
        '
        Me.TextBox52.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox52.Location = New System.Drawing.Point(156, 298)
        Me.TextBox52.Multiline = True
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(906, 26)
        Me.TextBox52.TabIndex = 11
        Me.TextBox52.Text = "VELDATEC - durchlauf aller vorhandenen Verträge - setzen vom Indexjahr,Monat aufgrun" &
            "d der eingegebenen Schwellenwerte"
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(3, 365)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(135, 48)
        Me.Button27.TabIndex = 13
        Me.Button27.Text = "VELDATEC - Versicherungsevidenz"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'TextBox60
        '
        Me.TextBox60.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox60.Location = New System.Drawing.Point(156, 365)
        Me.TextBox60.Multiline = True
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(906, 48)
        Me.TextBox60.TabIndex = 11
        Me.TextBox60.Text = "VELDATEC -durchlauf excel - es werden auch firmen dazu angelegt " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DATEN " &
            "werden gelöscht!!!!"
        '
        'TextBox61
        '
        Me.TextBox61.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox61.Location = New System.Drawing.Point(156, 419)
        Me.TextBox61.Multiline = True
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(906, 48)
        Me.TextBox61.TabIndex = 11
        Me.TextBox61.Text = "import LANSAFEN von key logic in unser system"
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(3, 419)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(135, 48)
        Me.Button29.TabIndex = 14
        Me.Button29.Text = "Import LANSAFEN"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'TabProzessdokumente2
        '
        Me.TabProzessdokumente2.Controls.Add(Me.TableLayoutPanel24)
        Me.TabProzessdokumente2.Location = New System.Drawing.Point(4, 22)
        Me.TabProzessdokumente2.Name = "TabProzessdokumente2"
        Me.TabProzessdokumente2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabProzessdokumente2.Size = New System.Drawing.Size(1065, 517)
        Me.TabProzessdokumente2.TabIndex = 23
        Me.TabProzessdokumente2.Text = "Prozessdokumente 2"
        Me.TabProzessdokumente2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel24
        '
        Me.TableLayoutPanel24.ColumnCount = 3
        Me.TableLayoutPanel24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.37488!))
        Me.TableLayoutPanel24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 127.0!))
        Me.TableLayoutPanel24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 82.62511!))
        Me.TableLayoutPanel24.Controls.Add(Me.Button32, 0, 0)
        Me.TableLayoutPanel24.Controls.Add(Me.TextBox64, 2, 0)
        Me.TableLayoutPanel24.Controls.Add(Me.TextBox72, 2, 5)
        Me.TableLayoutPanel24.Controls.Add(Me.Button35, 0, 1)
        Me.TableLayoutPanel24.Controls.Add(Me.TextBox68, 2, 3)
        Me.TableLayoutPanel24.Controls.Add(Me.tbDraralioImport, 2, 1)
        Me.TableLayoutPanel24.Controls.Add(Me.Label1, 1, 1)
        Me.TableLayoutPanel24.Controls.Add(Me.Label2, 1, 2)
        Me.TableLayoutPanel24.Controls.Add(Me.tbImportPfadDRARALIO, 2, 2)
        Me.TableLayoutPanel24.Controls.Add(Me.FlowLayoutPanel4, 0, 3)
        Me.TableLayoutPanel24.Controls.Add(Me.Button40, 0, 5)
        Me.TableLayoutPanel24.Controls.Add(Me.Button41, 0, 4)
        Me.TableLayoutPanel24.Controls.Add(Me.TextBox71, 2, 4)
        Me.TableLayoutPanel24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel24.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel24.Name = "TableLayoutPanel24"
        Me.TableLayoutPanel24.RowCount = 6
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 152.0!))
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel24.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel24.TabIndex = 0
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(3, 3)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(117, 56)
        Me.Button32.TabIndex = 0
        Me.Button32.Text = "VELDATEC - Import Dienstwohnungen"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'TextBox64
        '
        Me.TextBox64.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox64.Location = New System.Drawing.Point(291, 3)
        Me.TextBox64.Multiline = True
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(765, 109)
        Me.TextBox64.TabIndex = 1
        Me.TextBox64.Text = "Personen aus dem Excel werden in der T_fms_person angelegt (perstype=55)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mieter" &
            " werden angelegt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Areale werden angelegt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "daten werden vorher gelöscht"
        '
        'TextBox72
        '
        Me.TextBox72.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox72.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox72.Location = New System.Drawing.Point(291, 399)
        Me.TextBox72.Multiline = True
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.ReadOnly = True
        Me.TextBox72.Size = New System.Drawing.Size(765, 109)
        Me.TextBox72.TabIndex = 1
        Me.TextBox72.Text = "DRARALIO Wohnungszuweisung - Daten werden vorher gelöscht" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Firmendaten werden nicht g" &
            "elöscht werden aber auch nicht mehrmals angelget" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(3, 118)
        Me.Button35.Name = "Button35"
        Me.TableLayoutPanel24.SetRowSpan(Me.Button35, 2)
        Me.Button35.Size = New System.Drawing.Size(117, 49)
        Me.Button35.TabIndex = 2
        Me.Button35.Text = "DRARALIO- Import Vertrag"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'TextBox68
        '
        Me.TextBox68.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox68.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox68.Location = New System.Drawing.Point(291, 181)
        Me.TextBox68.Multiline = True
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(765, 146)
        Me.TextBox68.TabIndex = 3
        Me.TextBox68.Text = "Import/Update der Excellisten " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "anlegen von einem ""Vertrag""  - mit " &
            "den Daten dazu bzw. dokumenten" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "die Dokumente werden in die Datenbank gespeichert"
        '
        'tbDraralioImport
        '
        Me.tbDraralioImport.Location = New System.Drawing.Point(291, 118)
        Me.tbDraralioImport.Name = "tbDraralioImport"
        Me.tbDraralioImport.Size = New System.Drawing.Size(531, 20)
        Me.tbDraralioImport.TabIndex = 4
        Me.tbDraralioImport.Text = "D:\Firma\DRARALIO\Prozessdokumente\Verträge_Sozialbereich1_neu.xlsx"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(164, 120)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Importfile"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(164, 157)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Pfad neue Dokumente"
        '
        'tbImportPfadDRARALIO
        '
        Me.tbImportPfadDRARALIO.Location = New System.Drawing.Point(291, 155)
        Me.tbImportPfadDRARALIO.Name = "tbImportPfadDRARALIO"
        Me.tbImportPfadDRARALIO.Size = New System.Drawing.Size(531, 20)
        Me.tbImportPfadDRARALIO.TabIndex = 6
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.Button36)
        Me.FlowLayoutPanel4.Controls.Add(Me.Button37)
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 181)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(155, 100)
        Me.FlowLayoutPanel4.TabIndex = 8
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(3, 3)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(117, 47)
        Me.Button36.TabIndex = 7
        Me.Button36.Text = "Testdurchlauf"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(3, 56)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(114, 23)
        Me.Button37.TabIndex = 8
        Me.Button37.Text = "Update Schlagwörter"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(3, 399)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(120, 50)
        Me.Button40.TabIndex = 9
        Me.Button40.Text = "DRARALIO Wohnungszuweisungen"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(3, 333)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(120, 49)
        Me.Button41.TabIndex = 10
        Me.Button41.Text = "Import VELDALIX"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'TextBox71
        '
        Me.TextBox71.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox71.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox71.Location = New System.Drawing.Point(291, 333)
        Me.TextBox71.Multiline = True
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(765, 60)
        Me.TextBox71.TabIndex = 11
        Me.TextBox71.Text = "VELDALIX - Vertagsdokumente werden importiert"
        '
        'TabProzessdokumente3
        '
        Me.TabProzessdokumente3.Controls.Add(Me.TableLayoutPanel26)
        Me.TabProzessdokumente3.Location = New System.Drawing.Point(4, 22)
        Me.TabProzessdokumente3.Name = "TabProzessdokumente3"
        Me.TabProzessdokumente3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabProzessdokumente3.Size = New System.Drawing.Size(1065, 517)
        Me.TabProzessdokumente3.TabIndex = 25
        Me.TabProzessdokumente3.Text = "Prozessdokumente 3"
        Me.TabProzessdokumente3.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel26
        '
        Me.TableLayoutPanel26.ColumnCount = 3
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 164.0!))
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel26.Controls.Add(Me.Button42, 0, 0)
        Me.TableLayoutPanel26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel26.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel26.Name = "TableLayoutPanel26"
        Me.TableLayoutPanel26.RowCount = 2
        Me.TableLayoutPanel26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.88063!))
        Me.TableLayoutPanel26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 49.11937!))
        Me.TableLayoutPanel26.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel26.TabIndex = 0
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(3, 3)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(127, 56)
        Me.Button42.TabIndex = 0
        Me.Button42.Text = "VELDALIX Vertragsdatenimport"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'TabRechnung
        '
        Me.TabRechnung.Controls.Add(Me.TableLayoutPanel16)
        Me.TabRechnung.Location = New System.Drawing.Point(4, 22)
        Me.TabRechnung.Name = "TabRechnung"
        Me.TabRechnung.Padding = New System.Windows.Forms.Padding(3)
        Me.TabRechnung.Size = New System.Drawing.Size(1065, 517)
        Me.TabRechnung.TabIndex = 15
        Me.TabRechnung.Text = "Rechnungen"
        Me.TabRechnung.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel16
        '
        Me.TableLayoutPanel16.ColumnCount = 2
        Me.TableLayoutPanel16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel16.Controls.Add(Me.TextBox35, 1, 0)
        Me.TableLayoutPanel16.Controls.Add(Me.cmdRechnungsimport, 0, 0)
        Me.TableLayoutPanel16.Controls.Add(Me.Button25, 0, 1)
        Me.TableLayoutPanel16.Controls.Add(Me.TextBox58, 1, 1)
        Me.TableLayoutPanel16.Controls.Add(Me.Button30, 0, 2)
        Me.TableLayoutPanel16.Controls.Add(Me.TextBox62, 1, 2)
        Me.TableLayoutPanel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel16.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel16.Name = "TableLayoutPanel16"
        Me.TableLayoutPanel16.RowCount = 3
        Me.TableLayoutPanel16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel16.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel16.TabIndex = 0
        '
        'TextBox35
        '
        Me.TextBox35.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox35.Location = New System.Drawing.Point(123, 3)
        Me.TextBox35.Multiline = True
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(933, 174)
        Me.TextBox35.TabIndex = 4
        Me.TextBox35.Text = "Einmaliger Import in die Rechnungsverwaltung" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "kosten pro jahr und zu einer ko" &
            "stenstelle bzw. jahr" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "rechnungstext = kostenart weil rechnungsnr pfilchtfeld" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdRechnungsimport
        '
        Me.cmdRechnungsimport.Location = New System.Drawing.Point(3, 3)
        Me.cmdRechnungsimport.Name = "cmdRechnungsimport"
        Me.cmdRechnungsimport.Size = New System.Drawing.Size(114, 47)
        Me.cmdRechnungsimport.TabIndex = 5
        Me.cmdRechnungsimport.Text = "Rechnungsimport Sparkasse OÖ"
        Me.cmdRechnungsimport.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(3, 183)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(114, 41)
        Me.Button25.TabIndex = 6
        Me.Button25.Text = "Rechnungsimport 2016"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'TextBox58
        '
        Me.TextBox58.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox58.Location = New System.Drawing.Point(123, 183)
        Me.TextBox58.Multiline = True
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(933, 144)
        Me.TextBox58.TabIndex = 7
        Me.TextBox58.Text = "Einmaliger Import in die Rechnungsverwaltung für 2016" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "kosten pro jahr und zu ein" &
            "er kostenstelle bzw. jahr" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "rechnungstext = kostenart weil rechnungsnr pfilchtfeld" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(3, 333)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(114, 45)
        Me.Button30.TabIndex = 6
        Me.Button30.Text = "Rechnungsimport 2017"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'TextBox62
        '
        Me.TextBox62.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox62.Location = New System.Drawing.Point(123, 333)
        Me.TextBox62.Multiline = True
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(933, 77)
        Me.TextBox62.TabIndex = 7
        Me.TextBox62.Text = "Einmaliger Import in die Rechnungsverwaltung für 2017" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "kosten pro jahr und zu ein" &
            "er kostenstelle bzw. jahr" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "rechnungstext = kostenart weil rechnungsnr pfilchtfeld" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabSchluessel
        '
        Me.TabSchluessel.Controls.Add(Me.TableLayoutPanel3)
        Me.TabSchluessel.Location = New System.Drawing.Point(4, 22)
        Me.TabSchluessel.Name = "TabSchluessel"
        Me.TabSchluessel.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSchluessel.Size = New System.Drawing.Size(1065, 517)
        Me.TabSchluessel.TabIndex = 2
        Me.TabSchluessel.Text = "Schlüsselmanagement"
        Me.TabSchluessel.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.47893!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 74.52107!))
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox74, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox3, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.bSchliessplan, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Button45, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Button46, 0, 2)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 68.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 189.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'TextBox74
        '
        Me.TextBox74.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox74.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox74.Location = New System.Drawing.Point(272, 42)
        Me.TextBox74.Multiline = True
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(784, 62)
        Me.TextBox74.TabIndex = 6
        Me.TextBox74.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "es werden die pesonen angeleg" &
            "t an die ein Schlüssel ausgegeben wurde - quelle der daten ist die mdb von muster" &
            "mann"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox3.Location = New System.Drawing.Point(272, 3)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(784, 33)
        Me.TextBox3.TabIndex = 3
        Me.TextBox3.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'bSchliessplan
        '
        Me.bSchliessplan.Location = New System.Drawing.Point(3, 3)
        Me.bSchliessplan.Name = "bSchliessplan"
        Me.bSchliessplan.Size = New System.Drawing.Size(75, 23)
        Me.bSchliessplan.TabIndex = 4
        Me.bSchliessplan.Text = "Schließplan"
        Me.bSchliessplan.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(3, 42)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(149, 23)
        Me.Button45.TabIndex = 5
        Me.Button45.Text = "LANSAFEN-Personen anlegen"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(3, 110)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(186, 23)
        Me.Button46.TabIndex = 7
        Me.Button46.Text = "LANSAFEN Schlüssel kleine Anlagen"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'TabPM
        '
        Me.TabPM.Controls.Add(Me.TableLayoutPanel15)
        Me.TabPM.Location = New System.Drawing.Point(4, 22)
        Me.TabPM.Name = "TabPM"
        Me.TabPM.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPM.Size = New System.Drawing.Size(1065, 517)
        Me.TabPM.TabIndex = 14
        Me.TabPM.Text = "Prozessmanagement"
        Me.TabPM.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel15
        '
        Me.TableLayoutPanel15.ColumnCount = 2
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel15.Controls.Add(Me.TextBox33, 1, 1)
        Me.TableLayoutPanel15.Controls.Add(Me.Button4, 0, 0)
        Me.TableLayoutPanel15.Controls.Add(Me.TextBox29, 1, 0)
        Me.TableLayoutPanel15.Controls.Add(Me.cmdPMGrundstuecke, 0, 1)
        Me.TableLayoutPanel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel15.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel15.Name = "TableLayoutPanel15"
        Me.TableLayoutPanel15.RowCount = 2
        Me.TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 34.56376!))
        Me.TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 65.43624!))
        Me.TableLayoutPanel15.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel15.TabIndex = 0
        '
        'TextBox33
        '
        Me.TextBox33.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox33.Location = New System.Drawing.Point(123, 179)
        Me.TextBox33.Multiline = True
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(933, 329)
        Me.TextBox33.TabIndex = 15
        Me.TextBox33.Text = "Achtung wird im prozessmanagemetn eingebaut zum testen aber über die datenmanipul" &
            "ation da einfacher zum debuggen"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(3, 3)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(104, 23)
        Me.Button4.TabIndex = 12
        Me.Button4.Text = "Importschnittstelle personen"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TextBox29
        '
        Me.TextBox29.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox29.Location = New System.Drawing.Point(123, 3)
        Me.TextBox29.Multiline = True
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(933, 170)
        Me.TextBox29.TabIndex = 13
        Me.TextBox29.Text = "Achtung wird im prozessmanagemetn eingebaut zum testen aber über die datenmanipul" &
            "ation da einfacher zum debuggen"
        '
        'cmdPMGrundstuecke
        '
        Me.cmdPMGrundstuecke.Location = New System.Drawing.Point(3, 179)
        Me.cmdPMGrundstuecke.Name = "cmdPMGrundstuecke"
        Me.cmdPMGrundstuecke.Size = New System.Drawing.Size(114, 38)
        Me.cmdPMGrundstuecke.TabIndex = 14
        Me.cmdPMGrundstuecke.Text = "Importschnittstelle Grundstücke"
        Me.cmdPMGrundstuecke.UseVisualStyleBackColor = True
        '
        'TabDox
        '
        Me.TabDox.Controls.Add(Me.TableLayoutPanel19)
        Me.TabDox.Location = New System.Drawing.Point(4, 22)
        Me.TabDox.Name = "TabDox"
        Me.TabDox.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDox.Size = New System.Drawing.Size(1065, 517)
        Me.TabDox.TabIndex = 18
        Me.TabDox.Text = "DOX"
        Me.TabDox.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel19
        '
        Me.TableLayoutPanel19.ColumnCount = 2
        Me.TableLayoutPanel19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.91974!))
        Me.TableLayoutPanel19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 85.08026!))
        Me.TableLayoutPanel19.Controls.Add(Me.cmdImportDoxElemente, 0, 0)
        Me.TableLayoutPanel19.Controls.Add(Me.TextBox41, 1, 0)
        Me.TableLayoutPanel19.Controls.Add(Me.Button33, 0, 1)
        Me.TableLayoutPanel19.Controls.Add(Me.TextBox66, 1, 1)
        Me.TableLayoutPanel19.Controls.Add(Me.Button34, 0, 2)
        Me.TableLayoutPanel19.Controls.Add(Me.TextBox67, 1, 2)
        Me.TableLayoutPanel19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel19.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel19.Name = "TableLayoutPanel19"
        Me.TableLayoutPanel19.RowCount = 3
        Me.TableLayoutPanel19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.24266!))
        Me.TableLayoutPanel19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.TableLayoutPanel19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 83.75734!))
        Me.TableLayoutPanel19.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel19.TabIndex = 0
        '
        'cmdImportDoxElemente
        '
        Me.cmdImportDoxElemente.Location = New System.Drawing.Point(3, 3)
        Me.cmdImportDoxElemente.Name = "cmdImportDoxElemente"
        Me.cmdImportDoxElemente.Size = New System.Drawing.Size(112, 48)
        Me.cmdImportDoxElemente.TabIndex = 0
        Me.cmdImportDoxElemente.Text = "DOX_Elemente Importieren"
        Me.cmdImportDoxElemente.UseVisualStyleBackColor = True
        '
        'TextBox41
        '
        Me.TextBox41.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox41.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox41.Location = New System.Drawing.Point(161, 3)
        Me.TextBox41.Multiline = True
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.ReadOnly = True
        Me.TextBox41.Size = New System.Drawing.Size(895, 63)
        Me.TextBox41.TabIndex = 1
        Me.TextBox41.Text = "Auslesen von Objekttyp, Liegenschaft, Objekt und anlegen im TGA - Modul"
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(3, 72)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(112, 59)
        Me.Button33.TabIndex = 2
        Me.Button33.Text = "RALNOFEN Dox- Elemente importieren"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'TextBox66
        '
        Me.TextBox66.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox66.Location = New System.Drawing.Point(161, 72)
        Me.TextBox66.Multiline = True
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(895, 79)
        Me.TextBox66.TabIndex = 3
        Me.TextBox66.Text = "RALNOFEN - Import au den views in die TGA struktur"
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(3, 157)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(112, 61)
        Me.Button34.TabIndex = 4
        Me.Button34.Text = "zalrotix anlagen übernehmen"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'TextBox67
        '
        Me.TextBox67.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox67.Location = New System.Drawing.Point(161, 157)
        Me.TextBox67.Multiline = True
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(895, 79)
        Me.TextBox67.TabIndex = 3
        Me.TextBox67.Text = "inventar - zalrotix - " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "alle liegenschaften übernehmen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "lilienfeld übernhmen"
        '
        'TabUmwelt
        '
        Me.TabUmwelt.Controls.Add(Me.TableLayoutPanel23)
        Me.TabUmwelt.Location = New System.Drawing.Point(4, 22)
        Me.TabUmwelt.Name = "TabUmwelt"
        Me.TabUmwelt.Padding = New System.Windows.Forms.Padding(3)
        Me.TabUmwelt.Size = New System.Drawing.Size(1065, 517)
        Me.TabUmwelt.TabIndex = 22
        Me.TabUmwelt.Text = "Umwelt"
        Me.TabUmwelt.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel23
        '
        Me.TableLayoutPanel23.ColumnCount = 2
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.91974!))
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 85.08026!))
        Me.TableLayoutPanel23.Controls.Add(Me.Button31, 0, 0)
        Me.TableLayoutPanel23.Controls.Add(Me.TextBox63, 1, 0)
        Me.TableLayoutPanel23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel23.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel23.Name = "TableLayoutPanel23"
        Me.TableLayoutPanel23.RowCount = 2
        Me.TableLayoutPanel23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.24266!))
        Me.TableLayoutPanel23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 83.75734!))
        Me.TableLayoutPanel23.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel23.TabIndex = 1
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(3, 3)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(112, 48)
        Me.Button31.TabIndex = 0
        Me.Button31.Text = "DRARALIO_Umwelt"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'TextBox63
        '
        Me.TextBox63.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox63.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox63.Location = New System.Drawing.Point(161, 3)
        Me.TextBox63.Multiline = True
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.ReadOnly = True
        Me.TextBox63.Size = New System.Drawing.Size(895, 77)
        Me.TextBox63.TabIndex = 1
        Me.TextBox63.Text = "im Umweltmanagement die virtuellen personen  bei verantwortung, bearbeiter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "be" &
            "im rechtsregister 2018"
        '
        'Kunstguetermanagement
        '
        Me.Kunstguetermanagement.Controls.Add(Me.TableLayoutPanel27)
        Me.Kunstguetermanagement.Location = New System.Drawing.Point(4, 22)
        Me.Kunstguetermanagement.Name = "Kunstguetermanagement"
        Me.Kunstguetermanagement.Padding = New System.Windows.Forms.Padding(3)
        Me.Kunstguetermanagement.Size = New System.Drawing.Size(1065, 517)
        Me.Kunstguetermanagement.TabIndex = 26
        Me.Kunstguetermanagement.Text = "Kunstguetermanagement"
        Me.Kunstguetermanagement.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel27
        '
        Me.TableLayoutPanel27.ColumnCount = 2
        Me.TableLayoutPanel27.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.91974!))
        Me.TableLayoutPanel27.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 85.08026!))
        Me.TableLayoutPanel27.Controls.Add(Me.ImportKunstRB, 0, 0)
        Me.TableLayoutPanel27.Controls.Add(Me.TextBox76, 1, 0)
        Me.TableLayoutPanel27.Controls.Add(Me.ProgressBar1, 1, 1)
        Me.TableLayoutPanel27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel27.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel27.Name = "TableLayoutPanel27"
        Me.TableLayoutPanel27.RowCount = 2
        Me.TableLayoutPanel27.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.24266!))
        Me.TableLayoutPanel27.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 83.75734!))
        Me.TableLayoutPanel27.Size = New System.Drawing.Size(1059, 511)
        Me.TableLayoutPanel27.TabIndex = 2
        '
        'ImportKunstRB
        '
        Me.ImportKunstRB.Location = New System.Drawing.Point(3, 3)
        Me.ImportKunstRB.Name = "ImportKunstRB"
        Me.ImportKunstRB.Size = New System.Drawing.Size(112, 48)
        Me.ImportKunstRB.TabIndex = 0
        Me.ImportKunstRB.Text = "Alsaren Landesbank Kunstimport"
        Me.ImportKunstRB.UseVisualStyleBackColor = True
        '
        'TextBox76
        '
        Me.TextBox76.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TextBox76.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox76.Location = New System.Drawing.Point(161, 3)
        Me.TextBox76.Multiline = True
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.ReadOnly = True
        Me.TextBox76.Size = New System.Drawing.Size(895, 77)
        Me.TextBox76.TabIndex = 1
        Me.TextBox76.Text = "Import von Kunstgütern"
        '
        'panMain
        '
        Me.panMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panMain.Controls.Add(Me.TabControlMain)
        Me.panMain.Location = New System.Drawing.Point(3, 106)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(1073, 543)
        Me.panMain.TabIndex = 7
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "ObjektTYP"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Objekttyp"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Wirtschaftskoerper"
        DataGridViewCellStyle11.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn2.HeaderText = "Wirtschaftseinheit"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Objekt_ID"
        DataGridViewCellStyle12.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn3.HeaderText = "Objekt-ID"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.Width = 70
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "OBJBEZ"
        DataGridViewCellStyle13.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn4.HeaderText = "Obj. Bezeichnung"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "ADR"
        DataGridViewCellStyle14.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn5.HeaderText = "Adresse"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "ADR"
        DataGridViewCellStyle15.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "auto_ID"
        Me.DataGridViewTextBoxColumn7.HeaderText = ""
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn7.Visible = False
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "auto_ID"
        Me.DataGridViewTextBoxColumn8.HeaderText = ""
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Visible = False
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "auto_ID"
        Me.DataGridViewTextBoxColumn9.HeaderText = ""
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(161, 86)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(895, 23)
        Me.ProgressBar1.TabIndex = 2
        '
        'DMMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panTop)
        Me.Controls.Add(Me.panMain)
        Me.Name = "DMMain"
        Me.Size = New System.Drawing.Size(1079, 652)
        Me.cmsVerwaltung.ResumeLayout(False)
        Me.cmsPrinter.ResumeLayout(False)
        Me.cmnuSelect.ResumeLayout(False)
        Me.cmnuBrs.ResumeLayout(False)
        Me.TabControlMain.ResumeLayout(False)
        Me.TabAllgemein.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.tabAllg2.ResumeLayout(False)
        Me.TableLayoutPanel25.ResumeLayout(False)
        Me.TableLayoutPanel25.PerformLayout()
        Me.TabAbfallmanagement.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TabAnlagen.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.tabAuftrag.ResumeLayout(False)
        Me.TableLayoutPanel21.ResumeLayout(False)
        Me.TableLayoutPanel21.PerformLayout()
        Me.TabBeleg.ResumeLayout(False)
        Me.TableLayoutPanel22.ResumeLayout(False)
        Me.TableLayoutPanel22.PerformLayout()
        Me.TabBuecher.ResumeLayout(False)
        Me.TableLayoutPanel12.ResumeLayout(False)
        Me.TableLayoutPanel12.PerformLayout()
        Me.TabBrandschutz.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TabDokumente.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TabEnergie.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabFirma.ResumeLayout(False)
        Me.TableLayoutPanel13.ResumeLayout(False)
        Me.TableLayoutPanel13.PerformLayout()
        Me.TabFlaeche.ResumeLayout(False)
        Me.TableLayoutPanel17.ResumeLayout(False)
        Me.TableLayoutPanel17.PerformLayout()
        Me.TabInventar.ResumeLayout(False)
        Me.TableLayoutPanel20.ResumeLayout(False)
        Me.TableLayoutPanel20.PerformLayout()
        Me.TabKostenstelle.ResumeLayout(False)
        Me.TableLayoutPanel14.ResumeLayout(False)
        Me.TableLayoutPanel14.PerformLayout()
        Me.TabLiegenschaft.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.TabMiete.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.TabObjekt.ResumeLayout(False)
        Me.TableLayoutPanel18.ResumeLayout(False)
        Me.TableLayoutPanel18.PerformLayout()
        Me.TabPerson.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TabProzessdokumente.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.TabProzessdokumente2.ResumeLayout(False)
        Me.TableLayoutPanel24.ResumeLayout(False)
        Me.TableLayoutPanel24.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.TabProzessdokumente3.ResumeLayout(False)
        Me.TableLayoutPanel26.ResumeLayout(False)
        Me.TabRechnung.ResumeLayout(False)
        Me.TableLayoutPanel16.ResumeLayout(False)
        Me.TableLayoutPanel16.PerformLayout()
        Me.TabSchluessel.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TabPM.ResumeLayout(False)
        Me.TableLayoutPanel15.ResumeLayout(False)
        Me.TableLayoutPanel15.PerformLayout()
        Me.TabDox.ResumeLayout(False)
        Me.TableLayoutPanel19.ResumeLayout(False)
        Me.TableLayoutPanel19.PerformLayout()
        Me.TabUmwelt.ResumeLayout(False)
        Me.TableLayoutPanel23.ResumeLayout(False)
        Me.TableLayoutPanel23.PerformLayout()
        Me.Kunstguetermanagement.ResumeLayout(False)
        Me.TableLayoutPanel27.ResumeLayout(False)
        Me.TableLayoutPanel27.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents cmnuBrs As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents add_brandschutz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSelect As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeselectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmsVerwaltung As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuFehlendeLiegenschaften As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnPVAupdateuebung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDatenuebernahme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmnProzCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnEigenkontrollencreate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDefIDs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuNichtVorhandeneAnlegen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmnDatenAufObjektabhaengigkeit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuIMSNormImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnProzesseNeuStarten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPrinter As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuCmbJahr As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents GesamtuebersichtBrandschutzbuchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GesamtübersichtBrandschutzbuchMitarbeiterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCmbMitarbeiter As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cmnuPrintMitarbeiter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GesamtübersichtBrandschutzbuchMonatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuMonatsAuswahl As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cmnuPrintMonatsbericht As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRundgangmangelArt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuKlassifizierung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuBSBRundgangMangelSumme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrandschutzbuchProzesseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrandschutzbuchEigenkontrollenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuProzesseErstellenSolvalix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControlMain As Windows.Forms.TabControl
    Friend WithEvents TabEnergie As Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdKombiWeist As Windows.Forms.Button
    Friend WithEvents TextBox1 As Windows.Forms.TextBox
    Friend WithEvents TabAbfallmanagement As Windows.Forms.TabPage
    Friend WithEvents panMain As Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBox2 As Windows.Forms.TextBox
    Friend WithEvents cmdAbfallUpdate As Windows.Forms.Button
    Friend WithEvents TabSchluessel As Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel3 As Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBox3 As Windows.Forms.TextBox
    Friend WithEvents bSchliessplan As Windows.Forms.Button
    Friend WithEvents Button1 As Windows.Forms.Button
    Friend WithEvents TextBox4 As Windows.Forms.TextBox
    Friend WithEvents TabDokumente As Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel4 As Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdDocs As Windows.Forms.Button
    Friend WithEvents TabLiegenschaft As Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button2 As Button
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TabBrandschutz As TabPage
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents cmdBrandschutz As Button
    Friend WithEvents TabPerson As TabPage
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Button3 As Button
    Friend WithEvents cmdImportMagStRaltelix As Button
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents cmdDokUnterschriften As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents cmdKunstgueterImport As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents cmdDokGroesse As System.Windows.Forms.Button
    Friend WithEvents TabMiete As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents cmdMieter As Button
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents cmdLiegSolvalix As Button
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents cmdImportLiegRenreDex As Button
    Friend WithEvents TabAnlagen As TabPage
    Friend WithEvents TableLayoutPanel9 As TableLayoutPanel
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents cmdImportAnlagen As Button
    Friend WithEvents TabAllgemein As TabPage
    Friend WithEvents TableLayoutPanel10 As TableLayoutPanel
    Friend WithEvents cmdUpdateSOLVALIXLiegid As Button
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents cmdKostenanzeige As Button
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents TabProzessdokumente As TabPage
    Friend WithEvents TableLayoutPanel11 As TableLayoutPanel
    Friend WithEvents cmdProcessDokumenteZuw As Button
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents TabBuecher As TabPage
    Friend WithEvents TableLayoutPanel12 As TableLayoutPanel
    Friend WithEvents cmdBucherImport As Button
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents cmdPersSparkasse As Button
    Friend WithEvents cmdEnergieRaltelix As Button
    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents cmdImportVertraege As Button
    Friend WithEvents TextBox23 As TextBox
    Friend WithEvents TextBox24 As TextBox
    Friend WithEvents cmdFiktiveLiegenschaft As Button
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents cmdPfadLiegenschaft As Button
    Friend WithEvents TabFirma As TabPage
    Friend WithEvents TableLayoutPanel13 As TableLayoutPanel
    Friend WithEvents cmdImportFirmenSparkasse As Button
    Friend WithEvents TextBox25 As TextBox
    Friend WithEvents TextBox26 As TextBox
    Friend WithEvents cmdImportFirmenSparkasseEigentuemer As Button
    Friend WithEvents cmdFirmeToPerson As Button
    Friend WithEvents TextBox27 As TextBox
    Friend WithEvents TextBox28 As TextBox
    Friend WithEvents cmdFirmenNachziehen As Button
    Friend WithEvents TabKostenstelle As TabPage
    Friend WithEvents TableLayoutPanel14 As TableLayoutPanel
    Friend WithEvents Button5 As Button
    Friend WithEvents TextBox30 As TextBox
    Friend WithEvents cmdImportAnsfelden As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents TextBox31 As TextBox
    Friend WithEvents Button8 As Button
    Friend WithEvents TextBox32 As TextBox
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents cmdImportSteyrLieg As Button
    Friend WithEvents TabPM As TabPage
    Friend WithEvents TableLayoutPanel15 As TableLayoutPanel
    Friend WithEvents Button4 As Button
    Friend WithEvents TextBox29 As TextBox
    Friend WithEvents TextBox33 As TextBox
    Friend WithEvents cmdPMGrundstuecke As Button
    Friend WithEvents TextBox34 As TextBox
    Friend WithEvents Button9 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents TabRechnung As TabPage
    Friend WithEvents TableLayoutPanel16 As TableLayoutPanel
    Friend WithEvents TextBox35 As TextBox
    Friend WithEvents cmdRechnungsimport As Button
    Friend WithEvents TextBox36 As TextBox
    Friend WithEvents TextBox37 As TextBox
    Friend WithEvents Button6 As Button
    Friend WithEvents TabFlaeche As TabPage
    Friend WithEvents TableLayoutPanel17 As TableLayoutPanel
    Friend WithEvents TextBox39 As TextBox
    Friend WithEvents cmdSparkasseUdateFlaeche As Button
    Friend WithEvents TextBox40 As TextBox
    Friend WithEvents Button12 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents TabObjekt As TabPage
    Friend WithEvents TableLayoutPanel18 As TableLayoutPanel
    Friend WithEvents cmdObjektverantwortliche As Button
    Friend WithEvents TextBox38 As TextBox
    Friend WithEvents TabDox As TabPage
    Friend WithEvents TableLayoutPanel19 As TableLayoutPanel
    Friend WithEvents cmdImportDoxElemente As Button
    Friend WithEvents TextBox41 As TextBox
    Friend WithEvents TextBox42 As TextBox
    Friend WithEvents cmdImportMieterMagSalzburg As Button
    Friend WithEvents TextBox43 As TextBox
    Friend WithEvents cmdBrunnenImport As Button
    Friend WithEvents TextBox44 As TextBox
    Friend WithEvents TextBox45 As TextBox
    Friend WithEvents cmdImportBrunnenObjekt As Button
    Friend WithEvents cmdPersImportOBSARIA As Button
    Friend WithEvents TextBox46 As TextBox
    Friend WithEvents TabInventar As TabPage
    Friend WithEvents TableLayoutPanel20 As TableLayoutPanel
    Friend WithEvents Button13 As Button
    Friend WithEvents TextBox47 As TextBox
    Friend WithEvents TextBox48 As TextBox
    Friend WithEvents Button14 As Button
    Friend WithEvents TextBox49 As TextBox
    Friend WithEvents Button15 As Button
    Friend WithEvents cmdGrundstueckimoprtVELDATEC As Button
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents Button16 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents tabAuftrag As TabPage
    Friend WithEvents TableLayoutPanel21 As TableLayoutPanel
    Friend WithEvents cmdAtvImport As Button
    Friend WithEvents TextBox50 As TextBox
    Friend WithEvents TextBox51 As TextBox
    Friend WithEvents Button18 As Button
    Friend WithEvents TextBox52 As TextBox
    Friend WithEvents Button19 As Button
    Friend WithEvents TextBox53 As TextBox
    Friend WithEvents cmdUpdateBezrik As Button
    Friend WithEvents Button20 As Button
    Friend WithEvents TextBox54 As TextBox
    Friend WithEvents Button21 As Button
    Friend WithEvents TextBox55 As TextBox
    Friend WithEvents Button22 As Button
    Friend WithEvents Button23 As Button
    Friend WithEvents TextBox56 As TextBox
    Friend WithEvents TextBox57 As TextBox
    Friend WithEvents Button24 As Button
    Friend WithEvents TextBox58 As TextBox
    Friend WithEvents Button25 As Button
    Friend WithEvents TabBeleg As TabPage
    Friend WithEvents TableLayoutPanel22 As TableLayoutPanel
    Friend WithEvents Button26 As Button
    Friend WithEvents TextBox59 As TextBox
    Friend WithEvents Button27 As Button
    Friend WithEvents TextBox60 As TextBox
    Friend WithEvents Button28 As Button
    Friend WithEvents TextBox61 As TextBox
    Friend WithEvents Button29 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents TextBox62 As TextBox
    Friend WithEvents TabUmwelt As TabPage
    Friend WithEvents TableLayoutPanel23 As TableLayoutPanel
    Friend WithEvents Button31 As Button
    Friend WithEvents TextBox63 As TextBox
    Friend WithEvents TabProzessdokumente2 As TabPage
    Friend WithEvents TableLayoutPanel24 As TableLayoutPanel
    Friend WithEvents Button32 As Button
    Friend WithEvents TextBox64 As TextBox
    Friend WithEvents tabAllg2 As TabPage
    Friend WithEvents TableLayoutPanel25 As TableLayoutPanel
    Friend WithEvents TextBox65 As TextBox
    Friend WithEvents Button33 As Button
    Friend WithEvents TextBox66 As System.Windows.Forms.TextBox
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents TextBox67 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox68 As System.Windows.Forms.TextBox
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents tbDraralioImport As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbImportPfadDRARALIO As System.Windows.Forms.TextBox
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents TextBox69 As System.Windows.Forms.TextBox
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents TextBox70 As System.Windows.Forms.TextBox
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents TextBox72 As System.Windows.Forms.TextBox
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents TextBox71 As System.Windows.Forms.TextBox
    Friend WithEvents TabProzessdokumente3 As TabPage
    Friend WithEvents TableLayoutPanel26 As TableLayoutPanel
    Friend WithEvents Button42 As Button
    Friend WithEvents Button43 As Button
    Friend WithEvents tbimportBuchDraralio As TextBox
    Friend WithEvents Button44 As Button
    Friend WithEvents TextBox73 As TextBox
    Friend WithEvents TextBox74 As TextBox
    Friend WithEvents Button45 As Button
    Friend WithEvents Button46 As Button
    Friend WithEvents btBezugsgroesseDatumBis As Button
    Friend WithEvents TextBox75 As TextBox
    Friend WithEvents Kunstguetermanagement As TabPage
    Friend WithEvents TableLayoutPanel27 As TableLayoutPanel
    Friend WithEvents ImportKunstRB As Button
    Friend WithEvents TextBox76 As TextBox
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents cmdImportLiegSparkasseOOE As Button
    Friend WithEvents cmdJALLERIXDokumente As Button
End Class
