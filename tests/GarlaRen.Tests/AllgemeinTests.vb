''' <summary>
''' Exercises several import and renumbering buttons of the GarlaRen form end to end. Each test
''' seeds tables with f.Execute, writes any input workbook or text export to the fixed path the
''' button reads, and clicks the button by its control name. It then compares table contents,
''' message boxes and progress or log text. Every class takes the fixture through IClassFixture, so
''' xUnit shares one instance across that class's tests. Expected rows are written as their column
''' values joined by |, in the order given by the query's ORDER BY.
''' </summary>
Public Class UpdateLiegidTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub UpdateLiegidRenamesThePropertyInItsDocumentsAndAppointments()
        ' Only 100100 is renamed. 100101, and 1001001, which starts with 100100 but has no dash,
        ' are seeded to show that neighbouring ids stay untouched.
        f.Execute("
insert into T_LIEGENSCHAFT (liegid) values ('100100'), ('100101');
insert into T_OBJEKT (liegid, objid) values ('100100', '001'), ('100101', '001');
insert into t_brandschutz (liegid) values ('100100'); insert into t_brandschutzbuch_rundgang (rkv_id) values ('100100');
insert into t_doc_ext (rkv_id) values ('100100-001'), ('100101-001');
insert into ixdoc (rkvid) values ('100100-002'), ('1001001');
insert into t_fm_termine (zuidtext) values ('100100-003');
insert into T_PM_EVROOT (params) values ('<Termin><ZUIDText>100100</ZUIDText><Ort>100100-1</Ort></Termin>'), ('<Termin><ZUIDText>100101</ZUIDText></Termin>');")
        f.Click("cmdUpdateSOLVALIXLiegid")
        Assert.Equal({"019000", "100101"}, f.Values("select liegid from t_liegenschaft order by liegid"))
        Assert.Equal({"019000|001", "100101|001"}, f.Values("select liegid, objid from t_objekt order by liegid"))
        Assert.Equal({"019000"}, f.Values("select liegid from t_brandschutz"))
        Assert.Equal({"019000"}, f.Values("select rkv_id from t_brandschutzbuch_rundgang"))
        Assert.Equal({"019000-001", "100101-001"}, f.Values("select rkv_id from t_doc_ext order by rkv_id"))
        ' 100100-002 takes the new prefix while 1001001 keeps its value, so the expected values
        ' require the full id followed by a dash or by nothing.
        Assert.Equal({"019000-002", "1001001"}, f.Values("select rkvid from ixdoc order by rkvid"))
        Assert.Equal({"019000-003"}, f.Values("select zuidtext from t_fm_termine"))
        ' Inside the XML text, both the ZUIDText value and the id part of Ort (100100-1 to
        ' 019000-1) are rewritten. The second row, for 100101, comes back unchanged.
        Assert.Equal({"<Termin><ZUIDText>019000</ZUIDText><Ort>019000-1</Ort></Termin>", "<Termin><ZUIDText>100101</ZUIDText></Termin>"},
                     f.Values("select params from T_PM_EVROOT order by id"))
        Assert.Contains("New LIEGID=019000", f.ProgressText)
    End Sub
End Class

''' <summary>
''' Imports a property list workbook whose data starts after two heading rows. The LIEGID row
''' updates T_LIEGENSCHAFT, and each plot row adds cadastral entries.
''' </summary>
Public Class GrundstueckeMagSalzburgTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub GrundstueckImportUpdatesPropertiesAndAddsTheirPlots()
        f.Execute("
insert into T_LIEGENSCHAFT (liegid, ort) values ('000100', 'alt');
insert into LDB_TBLGB (gbnr, gbbez) values ('45001', 'Salzburg');
insert into LDB_TBLBenuetzArt values ('10', 'Baufläche');
insert into LDB_TBLNutzung values ('007', 'Gebäude', 'AKT', '');")
        Dim plot = Function(kgname As String, kg As String, ez As String, gst As String, einheit As String, nutzung As String, flaeche As Object)
                       ' Plot values sit in columns 20 to 28 of the same 28-column layout as the
                       ' property row, which fills columns 1 to 15.
                       Return Row(28, (20, kgname), (21, kg), (22, ez), (23, gst), (24, "Anm"), (25, einheit), (26, "Baufläche"), (27, nutzung), (28, flaeche))
                   End Function
        Dim lieg = Row(28, (1, "000100"), (2, "Amt"), (3, "Rathaus"), (4, "Platz"), (5, "1"), (6, "5020"), (7, "Salzburg"), (8, "Verwaltung"), (9, "Stadt"), (10, ""),
                       (11, 1000), (12, 900), (13, 800), (14, "2017"), (15, "1,2"))
        Workbooks.Write("C:\Temp\LIEG_Liegenschaftsliste-Import-RW.xlsx", ("Tabelle1", {
            Row(28, (1, "LIEGID"), (2, "Typ")), Row(28, (1, "Überschrift 2")), lieg,
            plot("Salzburg", "56501", "12", "34/1", "1", "Gebäude", 120),
            plot("Salzburg", "56501", "12", "34/2", "2", "Garten", 80)}))
        f.Click("Button11")
        ' Columns 2, 3, 7 and 11 of the property row end up as objekttyp, wirtschaftskoerper, ort
        ' and verkehrswert. The seeded ort 'alt' is overwritten with Salzburg.
        Assert.Equal({"000100|Amt|Rathaus|Salzburg|1000"}, f.Values("select liegid, objekttyp, wirtschaftskoerper, ort, verkehrswert from t_liegenschaft"))
        Assert.Equal({"56501|34/1|12", "56501|34/2|12"}, f.Values("select kgnr, gstnr, eznr from LDB_TBLGrundstueck order by gstnr"))
        ' Both plots share EZ 12, and a single LDB_TBLEZ row is expected. Its gbnr 45001 is the
        ' LDB_TBLGB entry whose gbbez equals the plots' KG name, Salzburg.
        Assert.Equal({"45001|12"}, f.Values("select gbnr, eznr from LDB_TBLEZ"))
        ' Einheit 1 and 2 become abschnnr 001 and 002. Gebäude reuses the seeded nunr 007, while
        ' the unknown Garten gets 008 and a new LDB_TBLNutzung row. Baufläche maps to benuetzartnr
        ' 10.
        Assert.Equal({"34/1|001|007|10|120", "34/2|002|008|10|80"}, f.Values("select gstnr, abschnnr, nunr, benuetzartnr, flaeche from LDB_TBLBenuetzAbschn order by gstnr"))
        Assert.Equal({"007|Gebäude", "008|Garten"}, f.Values("select nunr, nubez from LDB_TBLNutzung order by nunr"))
        Assert.Equal({"34/1|000100", "34/2|000100"}, f.Values("select gstnr, liegid from T_LIEG_ZUW_GRST order by gstnr"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("import erfolgreich"))
    End Sub
End Class

''' <summary>
''' Renumbers municipalities and their cadastral communities from a workbook of old and new
''' five-digit codes.
''' </summary>
Public Class BezirkeTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub NeueBezirkeRenumberMunicipalitiesAndTheirCadastralCommunities()
        f.Execute("
insert into LDB_TAGEM (bdlnr, beznr, gemnr, name) values ('4', '10', '01', 'Alt'), ('4', '11', '02', 'Bleibt');
insert into ldb_tblkg (kgnr, kgbez, bdlnr, beznr, gemnr) values ('45001', 'A', '4', '10', '01'), ('45002', 'B', '4', '11', '02');")
        Workbooks.Write("C:\TEMP\Liste_Gemeinde-Bezirk_2017.xls", ("Tabelle1", {
            New Object() {"Gemeinde", "Name", "Alt", "Neu"},
            New Object() {"G1", "Alt", "41001", "41207"},
            New Object() {"G2", "Bleibt", "41102", "41102"}}))
        f.Click("cmdUpdateBezrik")
        ' A code splits into a one-digit bdlnr, a two-digit beznr and a two-digit gemnr. The old
        ' code 41001 matches the seeded 4/10/01 row, and the new code 41207 turns it into 4/12/07.
        Assert.Equal({"Alt|4|12|07", "Bleibt|4|11|02"}, f.Values("select name, bdlnr, beznr, gemnr from LDB_TAGEM order by name"))
        ' Cadastral community 45001, which belonged to municipality 4/10/01, moves with it. 45002,
        ' under the unchanged 41102, keeps its codes.
        Assert.Equal({"45001|4|12|07", "45002|4|11|02"}, f.Values("select kgnr, bdlnr, beznr, gemnr from ldb_tblkg order by kgnr"))
        Assert.Contains("LDB_TBLKG Änderung von 41001 auf 41207", f.ProgressText)
        ' A row whose old and new codes match is expected to leave no trace in the progress text.
        Assert.DoesNotContain("41102", f.ProgressText)
    End Sub
End Class

Public Class JallerixDokumenteTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub JallerixUpdateSetsTheNewHidOfEachDocument()
        f.Execute("insert into ixdoc (id, hid) values (1, 'alt'), (2, 'alt'); insert into t_doc_ext (docid, rkv_id) values (1, 'alt'), (2, 'alt');")
        ' The Dokumente sheet holds the document id in column 1, the new HID in column 9 and the
        ' key in column 10. Its first row is a heading.
        Dim document = Function(id As Object, hid As Object, key As Object) Row(10, (1, id), (9, hid), (10, key))
        Workbooks.Write("C:\tmp\JALLERIX\siemensstrasse dokumnte.xlsx", ("Dokumente", {document("ID", "HID", "KEY"), document(1, "005-001", "K1"), document(2, Nothing, "K2")}))
        f.Click("cmdJALLERIXDokumente")
        ' Document 1 takes HID 005-001 and key K1, and its t_doc_ext row gets the same HID as
        ' rkv_id. Document 2, whose HID cell is empty, keeps 'alt' and gets no key.
        Assert.Equal({"1|005-001|K1", "2|alt|"}, f.Values("select id, hid, key_value from ixdoc order by id"))
        Assert.Equal({"1|005-001", "2|alt"}, f.Values("select docid, rkv_id from t_doc_ext order by docid"))
        ' The row number counts the heading, so document 2 is reported as row 3.
        Assert.Contains(f.Messages, Function(m) m.Contains("keine neue HID in Zeile 3"))
    End Sub
End Class

Public Class GemDatTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub GemDatImportLoadsTheCheckedExportFilesIntoTables()
        Dim dir = "D:\Firma\Quabeno\Export_267_07-04-2016"
        ' The column list names 13 columns across DN, ABTEILUNG and KST. Only KST_NR is listed for
        ' KST.
        Dim col = String.Join(vbCrLf, {"Spaltenliste", "NR   |TABNAME        |COLNAME        |TYP",
            "-----|---------------|---------------|----------",
            "    1|DN             |DN_NR          |NUMBER", "    2|DN             |DN_NAME        |VARCHAR2", "    3|DN             |DN_STRASSE     |VARCHAR2",
            "    4|DN             |DN_TEL         |VARCHAR2", "    5|DN             |DN_BN_BLZ      |VARCHAR2", "    6|DN             |DN_KTO         |VARCHAR2",
            "    7|DN             |DN_SVNR        |VARCHAR2", "    8|DN             |DN_GEM_PLZ     |VARCHAR2",
            "    9|ABTEILUNG      |ABT_NR         |NUMBER", "   10|ABTEILUNG      |ABT_NAME       |VARCHAR2",
            "   11|ABTEILUNG      |ABT_LEITER     |VARCHAR2", "   12|ABTEILUNG      |ABT_ORT        |VARCHAR2",
            "   13|KST            |KST_NR         |NUMBER", ""})
        Directory.CreateDirectory(dir)
        File.WriteAllText(dir & "\OG267_col.txt", col)
        File.WriteAllText(Path.Combine(dir, "OG267_col.txt"), col)
        ' Each data line carries the $~A~$ marker, and the closing count line ends with it as
        ' well. The O'Neill name checks how a quote in the data is stored.
        File.WriteAllLines(Path.Combine(dir, "OG267_DN.txt"), {"Export DN",
            "     |DN_NR |DN_NAME |DN_STRASSE|DN_TEL |DN_BN_BLZ|DN_KTO|DN_SVNR|DN_GEM_PLZ",
            "-----|------|--------|----------|-------|---------|------|-------|----------",
            "$~A~$|1     |Maier   |Gasse 1   |111    |20320    |123   |1234   |4020      ",
            "$~A~$|2     |O'Neill |Weg 2     |222    |20320    |456   |5678   |4600      ",
            "2 Zeilen ausgegeben $~A~$"})
        ' ABTEILUNG's columns wrap over two header blocks, so each record spans two lines plus a
        ' blank one and has to be joined back into one row.
        File.WriteAllLines(Path.Combine(dir, "OG267_ABTEILUNG.txt"), {"Export ABTEILUNG",
            "     |ABT_NR|ABT_NAME  ", "-----|------|----------", "ABT_LEITER|ABT_ORT ", "----------|--------",
            "$~A~$|10    |Bau       ", "Meier     |Linz    ", "",
            "$~A~$|20    |Finanz    ", "Huber     |Wels    ", "", "2 Zeilen ausgegeben $~A~$"})
        ' KST's header names KST_XYZ, which the column list lacks. The test expects no kst table
        ' and 'Prüfung NICHT' in the log.
        File.WriteAllLines(Path.Combine(dir, "OG267_KST.txt"), {"Export KST", "     |KST_NR|KST_XYZ", "-----|------|-------", "$~A~$|1     |x      "})
        File.WriteAllLines(Path.Combine(dir, "OG267_FREMD.txt"), {"nicht eingeschlossen"})
        f.Click("cmdImportAnsfelden")
        ' The quote in O'Neill comes back as an underscore, and dn_strasse and dn_svnr are
        ' expected to be empty.
        Assert.Equal({"1|Maier||", "2|O_Neill||"}, f.Values("select dn_nr, dn_name, dn_strasse, dn_svnr from di_gemdat.dn order by dn_nr"))
        Assert.Equal({"10|Bau|Meier|Linz", "20|Finanz|Huber|Wels"}, f.Values("select abt_nr, abt_name, abt_leiter, abt_ort from di_gemdat.abteilung order by abt_nr"))
        Assert.Empty(f.Values("select 1 from information_schema.tables where table_name = 'kst'"))
        ' tablecolnames holds one row per numbered line of the column list, 13 in all.
        Assert.Equal(13, f.Values("select * from di_gemdat.tablecolnames").Length)
        Assert.Contains("Prüfung NICHT", GarlaRen.Allgemein.m_Log)
        Assert.Contains("File (OG267_FREMD.txt) wird nicht berücksichtigt(nicht in den IncludedFiles)", GarlaRen.Allgemein.m_Log)
    End Sub
End Class

''' <summary>
''' Fills gaps in T_LIEGENSCHAFT from a 52-column workbook with two heading rows. Each data row may
''' carry up to two plots in parallel column groups (16/23/30/37/45 and 17/24/31/38/46).
''' </summary>
Public Class GrundstueckVeldatecTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub VeldatecImportAddsMissingPropertiesAndTheirPlots()
        f.Execute("
insert into T_LIEGENSCHAFT (liegid) values ('3200');
insert into __Bezirke (kgnr, PLZGemeinde, ortsgemeinde) values ('45001', '4020', 'Linz');
insert into LDB_TBLNutzung values ('001', 'Wald', 'AKT', '');")
        Workbooks.Write("C:\Temp\fehlende Liegenschaftsdaten.xlsx", ("Tabelle1", {
            Row(52, (1, "Kopf"), (52, "Bemerkung 2")), Row(52, (1, "Kopf 2")),
            Row(52, (3, "Forst"), (4, "100"), (6, "SAP1"), (7, "Revier Nord"), (10, "Waldweg"), (12, "neu"), (14, "Linz"), (16, "45001"), (23, "7"), (30, "11/1"), (37, 500), (45, "Wald"),
                (17, "45001"), (24, "8"), (31, "11/2"), (38, 300), (46, "Acker")),
            Row(52, (3, "Forst"), (4, "200"), (6, "SAP2"), (12, "da"), (14, "Linz"), (16, "45001"), (23, "9"), (30, "12"), (37, 50), (45, "Wald")),
            Row(52, (3, "Forst"), (4, "300"), (14, "Nirgends"), (16, "99999"), (23, "1"), (30, "1"), (37, 1), (45, "Wald"))}))
        f.Click("cmdGrundstueckimoprtVELDATEC")
        ' Column 4 values 100, 200 and 300 are expected as ids 3100, 3200 and 3300. 100 creates
        ' 3100 with all its data, while 200 hits the seeded 3200, which takes only anmerkung and
        ' the SAP number.
        Assert.Equal({"3100|Revier Nord|Forst|Waldweg|4020|Linz|neu|SAP1", "3200||||||da|SAP2"},
                     f.Values("select liegid, wirtschaftskoerper, objekttyp, strasse, plz, ort, anmerkung, sap_anlagen_nr from t_liegenschaft order by liegid"))
        ' The known Nutzung Wald is stored as nunr 001, while the unknown Acker stays as its name.
        ' The row for KG 99999 still gets its plot section.
        Assert.Equal({"11/1|7|001|500", "11/2|8|Acker|300", "12|9|001|50", "1|1|001|1"}, f.Values("select gstnr, eznr, nunr, flaeche from LDB_TBLBenuetzAbschn order by id"))
        ' Plot 1 is linked to 3300 even though no T_LIEGENSCHAFT row 3300 is expected. KG 99999
        ' has no __Bezirke entry, and the progress text names it.
        Assert.Equal({"11/1|3100", "11/2|3100", "12|3200", "1|3300"}, f.Values("select gstnr, liegid from T_LIEG_ZUW_GRST order by id"))
        Assert.Contains("Zu der Katastralgemeinde gibt es keine Eintrag (Nirgends/99999)", f.ProgressText)
        Assert.Contains("Nutzung ist nicht vorhanden(Acker)", f.ProgressText)
    End Sub
End Class

Public Class VeldatecPruefungTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub KatastralgemeindeVergleichListsUnknownNames()
        f.Execute("insert into ldb_tblkg (kgnr, kgbez) values ('45001', 'Linz-Land'), ('45002', 'Wels')")
        Dim plot = Function(kg As String) Row(14, (1, "x"), (4, "1"), (14, kg))
        ' Column 14 holds the KG name. The two Kopf rows take the place of the heading rows.
        Workbooks.Write("D:\Firma\SOLBEFEN\ImportGrundstuecke.xlsx", ("Tabelle1", {plot("Kopf"), plot("Kopf"), plot("Linz"), plot("Steyr"), plot("Wels")}))
        f.Click("Button16")
        ' The whole progress text is compared. The count 5 includes both heading rows, Linz passes
        ' against Linz-Land, Wels matches, and only Steyr is listed.
        Assert.Equal("Beginn Import" & vbCrLf & "Importierte Zeilen: 5" & vbCrLf & "KGName ist nicht in der Liste vorhanden (Steyr)" & vbCrLf & "Überprüfung durch" & vbCrLf, f.ProgressText)
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Überprüfung erfolgreich"))
    End Sub
End Class

Public Class MagDemoTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub DemoImportBuildsPropertiesAndPlotsFromTheStagingTable()
        ' The staging table holds one row per section, and the two Hafen rows describe the same
        ' plot 1/1.
        f.Execute("
insert into T_LIEGENSCHAFT (liegid) values ('999999');
insert into LDB_TBLGB (gbnr, gbbez) values ('45204', 'Linz');
insert into LDB_TBLBenuetzArt values ('10', 'Baufläche');
insert into _Grundstuecke01 (wirtschaftseinheit, kgnummer, kgname, grstnr, name2, hauptwidmung, nutzung, nutzflaeche) values
  ('Hafen', '45204', 'Linz', '1/1', 'Kai 1', 'Baufläche', 'Lager', '100'),
  ('Hafen', '45204', 'Linz', '1/1', 'Kai 1', 'Baufläche', 'Büro', '50'),
  ('Park', '45299', 'Urfahr', '7', 'Allee', 'Grünland', 'Lager', '900');")
        f.Click("Button22")
        ' New ids are numbered from 000001, one per wirtschaftseinheit, and hausnr takes the KG
        ' name. The seeded 999999 is not among the expected rows.
        Assert.Equal({"000001|Hafen|Linz", "000002|Park|Urfahr"}, f.Values("select liegid, wirtschaftskoerper, hausnr from t_liegenschaft order by liegid"))
        ' The sections of plot 1/1 get abschnnr 00001 and 00002 and nunr 001 and 002, while Park's
        ' single section starts again at 001. Baufläche maps to 10, and the unknown Grünland is
        ' kept as text.
        Assert.Equal({"45204|1/1|00001|001|10|100", "45204|1/1|00002|002|10|50", "45299|7|00001|001|Grünland|900"},
                     f.Values("select kgnr, gstnr, abschnnr, nunr, benuetzartnr, flaeche from LDB_TBLBenuetzAbschn order by id"))
        ' There is one LDB_TBLEZ row per KG, each with eznr 100, including 45299, which has no
        ' LDB_TBLGB row.
        Assert.Equal({"45204|100", "45299|100"}, f.Values("select gbnr, eznr from LDB_TBLEZ order by gbnr"))
        ' There is one link per plot rather than per section, so 1/1 appears only once.
        Assert.Equal({"1/1|000001", "7|000002"}, f.Values("select gstnr, liegid from T_LIEG_ZUW_GRST order by id"))
    End Sub
End Class
