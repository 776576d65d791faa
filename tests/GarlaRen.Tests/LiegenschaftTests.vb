''' <summary>
''' Checks the property imports. Each test seeds the rows it needs, writes an in-memory workbook
''' (header first) to the file the import reads, clicks the import button and compares pipe-joined
''' query rows and progress text. The Row helper places values at numbered column positions. The
''' expected rows show property numbers from the sheets padded to six characters. Rows matching
''' existing plots are skipped with a progress note that gives their sheet row, and references to
''' unknown properties or objects change nothing.
''' </summary>
Public Class LiegSolvalixTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub SolvalixImportRebuildsTheImportTableFromTheKnownColumns()
        ' The target table is created beforehand with an unrelated column and row; the assertions
        ' expect it dropped and rebuilt.
        f.Execute("create table ImportSOLVALIX (alt text); insert into ImportSOLVALIX values ('vorher')")
        ' The headers Gebäude, M<18 and AP gesamt are expected as columns gebaeude, mkl18 and
        ' apges. The third row, filled only in the Fremd column, yields no row, so 2 rows are
        ' reported.
        Workbooks.Write("D:\Firma\JALTAZA\LiegListe\ListeSolvalix.xlsx", ("Liste", {
            New Object() {"OE", "OrgID", "Gebäude", "Fremd", "M<18", "AP gesamt"},
            New Object() {"OE1", 4711, "Haus A", "x", 3, 12},
            New Object() {Nothing, Nothing, Nothing, "nur fremd", Nothing, Nothing},
            New Object() {"OE2", 4712, "Haus B", Nothing, Nothing, 7}}))
        f.Click("cmdLiegSolvalix")
        ' OE2 has no M<18 value, which reads back as an empty field between two pipes.
        Assert.Equal({"OE1|4711|Haus A|3|12", "OE2|4712|Haus B||7"}, f.Values("select oe, orgid, gebaeude, mkl18, apges from importsolvalix order by oe"))
        Assert.Contains("Tabelle wurde gelöscht", f.ProgressText)
        Assert.Contains("2 Zeilen hinzugefügt", f.ProgressText)
    End Sub
End Class

Public Class LiegSparkasseTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub SparkasseImportReplacesPropertiesObjectsAndManagers()
        ' Property 999999 and its object appear in neither workbook, and the expected rows leave
        ' them out, so the import replaces existing properties and objects.
        f.Execute("insert into T_LIEGENSCHAFT (liegid) values ('999999'); insert into T_OBJEKT (liegid, objid) values ('999999', '001')")
        ' Column positions: 1 running number (lfnr), 2 property number, 3 name, 4 street, 5
        ' postcode, 6 town, 10 owner kind, 11 KG number, 12 EZ number, 13 KG name, 14 plot area. E
        ' becomes Eigentum, M becomes Miete, and the house number is the trailing number of the
        ' street.
        Dim lieg As Object() = {"1", "100", "Filiale Linz", "Hauptplatz 3", "4020", "Linz", Nothing, "Info", "mehr", "E", "45204", "123", "Linz", "250"}
        ' 12A is padded as text to 00012A, not parsed as a number. The last row repeats 100, so
        ' only the first 100 row is kept and a note says it already exists.
        Workbooks.Write("D:\Firma\Telrevia_OOE\Liegenschaftsdaten.xlsx", ("Tabelle1", {
            Enumerable.Range(1, 14).Select(Function(i) CObj("S" & i)).ToArray(), lieg,
            New Object() {"2", "200", "Filiale Wels", Nothing, "4600", "Wels", Nothing, Nothing, Nothing, "M", "51234", "9", Nothing, Nothing},
            New Object() {"4", "12A", "Filiale Steyr", Nothing, "4400", "Steyr", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing},
            New Object() {"3", "100", "doppelt", Nothing, "4020", "Linz", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}}))
        ' Builds a 22-column object row with property number, name, street, usage Büro and the
        ' responsible's name in the last column.
        Dim obj = Function(liegid As String, bez As String, strasse As String, verantwortlich As String) Row(22, (1, liegid), (2, bez), (3, strasse), (8, "Büro"), (22, verantwortlich))
        ' Objects are numbered per property in sheet order (001, 002). Without a street the house
        ' number stays empty. The object for 300 has no property and is reported instead of
        ' stored.
        Workbooks.Write("D:\Firma\Telrevia_OOE\Objektdaten.xlsx", ("Tabelle1", {
            Enumerable.Range(1, 22).Select(Function(i) CObj("S" & i)).ToArray(),
            obj("100", "Hauptgebäude", "Hauptplatz 3", "Max Huber"), obj("100", "Nebengebäude", "Hauptplatz 5", "Max Huber"),
            obj("200", "Filiale", "Ring 1", "Niemand"), obj("300", "unbekannt", "Weg 1", "Eva Bauer"), obj("12A", "Werkstatt", Nothing, "Max Huber")}))
        f.Click("cmdImportLiegSparkasseOOE")
        Assert.Equal({"000100|Filiale Linz|Hauptplatz 3|3|4020|Linz|Eigentum|45204|Linz|123|1|250", "00012A|Filiale Steyr|||4400|Steyr|||||4|", "000200|Filiale Wels|||4600|Wels|Miete|51234||9|2|"},
                     f.Values("select liegid, wirtschaftskoerper, strasse, hausnr, plz, ort, eigentuemer, nummer_kg, name_kg, eznr, lfnr, gstfl from t_liegenschaft order by liegid"))
        Assert.Equal({"000100|001|Hauptgebäude|Büro|Hauptplatz 3|3", "000100|002|Nebengebäude|Büro|Hauptplatz 5|5", "00012A|001|Werkstatt|Büro||", "000200|001|Filiale|Büro|Ring 1|1"},
                     f.Values("select liegid, objid, bez, nutz, strasse, hausnr from t_objekt order by liegid, objid"))
        ' Each property gets one responsible row with an rkvid ending in -000 and category
        ' HV-Tech. Where the name from the object sheet gives no person number, pnr stays empty
        ' and a note names it.
        Assert.Equal({"000100-000|HV-Tech|9000001", "00012A-000|HV-Tech|9000001", "000200-000|HV-Tech|"}, f.Values("select rkvid, kategorie, pnr from T_OBJEKT_VERANTWORTLICHE order by rkvid"))
        Assert.Contains("Liegenschaft 000100 ist bereits vorhanden", f.ProgressText)
        Assert.Contains("Liegenschaft nicht vorhanden 000300", f.ProgressText)
        Assert.Contains("LiegID:000200 gibt es keinen verantwortlichen:Niemand", f.ProgressText)
    End Sub
End Class

Public Class LiegSteyrTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub SteyrImportAddsPlotsAsPropertiesOnce()
        ' Plot 77 in KG 49215 already exists as property 000005, and KG 49215 has a name in
        ' ldb_tblkg.
        f.Execute("insert into ldb_tblkg values ('49215', 'Steyr'); insert into T_LIEGENSCHAFT (liegid, nummer_kg, gstnr) values ('000005', '49215', '77')")
        ' Sheet columns are property number, KG, plot, address and EZ; the last row repeats the
        ' existing plot.
        Workbooks.Write("D:\Firma\Mag Telrelor\LiegenschaftenImportTelrelor.xlsx", ("Tabelle1", {
            New Object() {"LiegID", "KG", "GST", "Adresse", "EZ"},
            New Object() {"11", "49215", "12/3", "Weg 1", "100"},
            New Object() {"12", "49299", "8", "Weg 2", "101"},
            New Object() {"13", "49215", "77", "Weg 3", "102"}}))
        f.Click("Button8")
        ' The name is built as Grundstück Nr.:<plot>; KG:<kg> <kg name>. KG 49299 has no ldb_tblkg
        ' entry, so its name ends in a bare space. Row 13 is not added.
        Assert.Equal({"000011|Grundstück Nr.:12/3; KG:49215 Steyr|49215|12/3|100|GRUNDSTÜCKE", "000012|Grundstück Nr.:8; KG:49299 |49299|8|101|GRUNDSTÜCKE"},
                     f.Values("select liegid, wirtschaftskoerper, nummer_kg, gstnr, eznr, objekttyp from t_liegenschaft where liegid <> '000005' order by liegid"))
        ' excelzeile counts the header as row 1, so the third data row is row 4.
        Assert.Contains("Eintrag vorhanden liegid:000013 excelzeile:4 nummer_kg:49215 gstrn:77", f.ProgressText)
    End Sub
End Class

Public Class LiegSteyrGrundstueckeTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub SteyrSecondSheetListsWhichPlotsExist()
        f.Execute("insert into ldb_tblkg values ('49215', 'Steyr'); insert into T_LIEGENSCHAFT (liegid, nummer_kg, gstnr) values ('000005', '49215', '77')")
        ' Only the second sheet is read. Its third column holds KG and plot together, and the
        ' expected text splits it after five characters: 4921577 gives KG 49215 and plot 77, and
        ' 49215120/1 gives plot 120/1.
        Workbooks.Write("D:\Firma\Mag Telrelor\STGM Häuser 2015-ET-Verw.xls", ("Häuser", {New Object() {"erstes Blatt"}}), ("ET-Verw", {
            New Object() {"Nr", "Name", "KG und GST"},
            New Object() {1, "Haus 1", "4921577"},
            New Object() {2, "Haus 2", "49215120/1"}}))
        f.Click("cmdImportSteyrLieg")
        ' The whole progress text is compared, so it must hold exactly these two lines: the
        ' existing plot from sheet row 2 and the added one.
        Assert.Equal("Eintrag vorhanden   excelzeile:2 nummer_kg:49215 gstrn:77" & vbCrLf & "Liegenschaft hinzugefügt  Grundstück Nr.:120/1; KG:49215 Steyr" & vbCrLf, f.ProgressText)
        Assert.Single(f.Values("select liegid from t_liegenschaft"))
    End Sub
End Class

Public Class LiegMagSalzburgTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub MagSalzburgUpdatesTheStreetOfKnownObjects()
        f.Execute("insert into T_OBJEKT (liegid, objid, strasse, bez) values ('000100', '001', 'alt', 'A'), ('000100', '002', 'alt', 'B')")
        ' Only the second sheet's street column is used.
        Workbooks.Write("C:\Temp\DWH-LGListe-Import.xlsx", ("Blatt1", {New Object() {"x"}}), ("Blatt2", {
            New Object() {"LIEGID", "OBJID", "STRASSE", "BEZ", "Kategorie"},
            New Object() {"000100", "001", "Neue Gasse 1", "nicht übernommen", "K"},
            New Object() {"000100", "002", "NULL", "nicht übernommen", "K"},
            New Object() {"000999", "001", "Weg", "x", "K"}}))
        f.Click("Button9")
        ' The literal text NULL leaves the street of 002 unchanged, and the BEZ column is never
        ' copied.
        Assert.Equal({"001|Neue Gasse 1|A", "002|alt|B"}, f.Values("select objid, strasse, bez from t_objekt order by objid"))
        ' The unknown object 000999 is skipped without a progress note.
        Assert.DoesNotContain("000999", f.ProgressText)
    End Sub
End Class

Public Class LiegOeffentlichesGutTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub OeffentlichesGutGetsTheNextFreePropertyIds()
        ' The highest existing id is 000109, so new entries continue at 000110.
        f.Execute("insert into ldb_tblkg values ('49215', 'Steyr'); insert into T_LIEGENSCHAFT (liegid, nummer_kg, gstnr) values ('000109', '49215', '5')")
        ' The middle row repeats plot 5 of KG 49215 and is skipped without taking an id, so 1001
        ' gets 000110 and 1002 gets 000111.
        Workbooks.Write("D:\Firma\Mag Telrelor\gnr_oeffgut.xls", ("Tabelle1", {
            New Object() {"KG", "GST", "Fläche"},
            New Object() {"49215", "1001", 350.5},
            New Object() {"49215", "5", 10},
            New Object() {"49215", "1002", 20}}))
        f.Click("Button10")
        ' The area 350.5 reads back with a decimal comma.
        Assert.Equal({"000110|Öffentliches Gut Nr.:1001; KG:49215 Steyr|1001|350,5|Öffentliches Gut", "000111|Öffentliches Gut Nr.:1002; KG:49215 Steyr|1002|20|Öffentliches Gut"},
                     f.Values("select liegid, wirtschaftskoerper, gstnr, gstfl, objekttyp from t_liegenschaft where liegid > '000109' order by liegid"))
        Assert.Contains("Eintrag vorhanden   excelzeile:3 nummer_kg:49215 gstrn:5", f.ProgressText)
    End Sub
End Class

Public Class LiegBrunnenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub BrunnenUpdateWritesFourNoteLinesPerWell()
        ' Only 000100 exists; this import updates properties and does not create them.
        f.Execute("insert into T_LIEGENSCHAFT (liegid) values ('000100')")
        ' Builds one sheet row. A row with an id starts a well, and rows without an id below it
        ' add further note lines.
        Dim well = Function(liegid As Object, line As String) New Object() {liegid, Nothing, "Brunnen", "Stadt", "Quellweg", "2", line}
        Workbooks.Write("c:\Temp\import\LG-Liste-Brunnen-Import.xls", ("Tabelle1", {
            New Object() {"LIEGID", "Name", "Widmung", "Eigentümer", "Strasse", "Nr", "Info"},
            well("100", "Tiefe 20m"), well(Nothing, "Pumpe"), well(Nothing, "Filter"), well(Nothing, "Zaun"),
            well("200", "a"), well(Nothing, "b"), well(Nothing, "c"), well(Nothing, "d")}))
        f.Click("cmdBrunnenImport")
        ' The four Info cells are joined into anmerkung, each followed by a line break; 100 is
        ' padded to 000100.
        Assert.Equal({"000100|Brunnen|Stadt|Quellweg|2|Tiefe 20m" & vbCrLf & "Pumpe" & vbCrLf & "Filter" & vbCrLf & "Zaun" & vbCrLf},
                     f.Values("select liegid, liegwidmung, eigentuemer, strasse_1, hausnr_1, anmerkung from t_liegenschaft"))
        ' Well 200 has no property, so it yields exactly one progress line and its four note lines
        ' are dropped.
        Assert.Equal("Liegenschaft nicht angelegt- 000200" & vbCrLf, f.ProgressText)
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Import erfolgreich"))
    End Sub
End Class

Public Class LiegUpdateTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub LiegenschaftsupdateTakesTheFirst83RowsOfTheList()
        f.Execute("insert into T_LIEGENSCHAFT (liegid, plz) values ('000001', 'alt'), ('000083', 'alt'), ('000084', 'alt')")
        ' After the header, sheet row i carries property number i - 1 and postcode 40 followed by
        ' i. So 000001 comes from row 2 (402, Ort2) and 000083 from row 84 (4084, Ort84). A final
        ' row filled with 85 follows.
        Dim rows = Enumerable.Range(1, 84).Select(Function(i) Row(31, (1, If(i = 1, "LIEGID", CStr(i - 1))), (6, "40" & i), (7, "Ort" & i), (8, "SAP" & i), (10, "Stadt"),
                                                             (30, "1a"), (31, "Gasse"))).Concat({Enumerable.Repeat(CObj("85"), 31).ToArray()}).ToArray()
        Workbooks.Write("c:\Temp\import\gf-dwh-import_fuerObjekttyp50.xlsx", ("Tabelle1", rows))
        f.Click("Button23")
        ' 000084 has no row in the sheet and keeps its old values.
        Assert.Equal({"000001|402|Ort2|SAP2|Stadt|1a|Gasse", "000083|4084|Ort84|SAP84|Stadt|1a|Gasse", "000084|alt|||||"},
                     f.Values("select liegid, plz, ort, sap_anlagen_nr, eigentuemer, hausnr, strasse_1 from t_liegenschaft order by liegid"))
        ' Properties 000002 to 000082 do not exist, so their rows only add progress notes.
        Assert.Contains("Liegenschaft nicht angelegt- 000002", f.ProgressText)
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Import erfolgreich"))
    End Sub
End Class
