''' <summary>
''' Covers the spreadsheet imports for book inventories, damage reports, office codes and invoices.
''' Each test seeds tables through the shared Fixture, writes a workbook with Workbooks.Write at the
''' path or file name the import reads, and clicks the import's button. It then compares rows from
''' f.Values, which joins a row's columns with '|', or texts from f.Messages and f.ProgressText.
''' Row(n, (column, value)...) builds a sheet row n cells wide with only the listed 1-based columns
''' filled. The row numbers in the expected messages count the header row as row 1.
''' </summary>
Public Class BuecherLorvemexTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    ' Categories are keyed by group, then by group and subgroup; a row without a group holds none.
    <Fact>
    Public Sub BooksGetTheirCategoryByGroupAndSubgroup()
        Dim kategorien = {Row(3, (1, "1"), (2, ""), (3, "Allgemein")), Row(3, (1, "1"), (2, "a"), (3, "Kategorie 2")), Row(3, (3, "ohne Gruppe"))}
        Dim buch = Function(subgroup As String, nr As String, titel As String) Row(5, (1, "1"), (2, subgroup), (3, nr), (4, If(nr Is Nothing, Nothing, "Autor " & nr)), (5, titel))
        ' Book 2.0's subgroup z has no category of its own, so it gets group 1's Allgemein, while
        ' 3.0 matches group 1 with subgroup a. The rows without a title are left out and listed in
        ' the message.
        Workbooks.Write("D:\Firma\LORVEMEX\Buchdaten\ImportBuchdaten.xls", ("Tabelle1", kategorien),
                        ("Liste", {Row(5, (1, "Gruppe")), buch("z", "2.0", "Titel 2"), buch("a", "3.0", "Titel 3"), buch("z", "4.0", Nothing), buch("z", Nothing, Nothing), buch("z", "6.0", "Titel 6")}))
        f.Click("cmdBucherImport")
        ' nr holds 20, 30 and 60 for books 2.0, 3.0 and 6.0, and invnr puts BRN- in front of the
        ' sheet number.
        Assert.Equal({"001431|BRN-2.0|20|Titel 2|Autor 2.0|Allgemein", "001431|BRN-3.0|30|Titel 3|Autor 3.0|Kategorie 2", "001431|BRN-6.0|60|Titel 6|Autor 6.0|Allgemein"},
                     f.Values("select standort, invnr, nr, titel, autor1, kategorie from t_bu_inventar order by id"))
        ' The row with no number still gets a line, with nothing after the two spaces.
        Assert.Contains(f.Messages, Function(m) m.Contains("Kein Titel beim Buchnr.  4.0" & vbCrLf & "Kein Titel beim Buchnr.  " & vbCrLf))
    End Sub
End Class

Public Class BuecherKategorienTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub CategoriesFollowTheGroupOfTheInventoryNumber()
        f.Execute("insert into t_bu_inventar (standort, invnr) values ('001431', 'BRN-12-7'), ('001431-B', 'BRN-13-1'), ('009999', 'BRN-12-8');")
        Workbooks.Write("c:\Temp\KategorieSKADradevio012015.xls", ("Kategorie", Enumerable.Range(1, 13).Select(Function(i) Row(2, (1, CStr(i)), (2, "Gruppe " & i))).ToArray()))
        f.Click("Button7")
        ' Each freienr is the invnr without its BRN- prefix, and its category is the group of the
        ' first number, so BRN-12-7 gets Gruppe 12. The 009999 row, unlike both 001431 rows, is
        ' left unset.
        Assert.Equal({"BRN-12-7|12-7|Gruppe 12", "BRN-13-1|13-1|Gruppe 13", "BRN-12-8||"}, f.Values("select invnr, freienr, kategorie from t_bu_inventar order by id"))
    End Sub
End Class

Public Class BuecherDraralioTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub BookListIsNumberedOnFromTheHighestNumber()
        ' The highest existing nr is 0041, so imported books continue at 0042.
        f.Execute("insert into t_bu_inventar (nr, titel) values ('0041', 'alt')")
        Workbooks.Write("buecher.xlsx", ("Tabelle1", {Row(21, (1, "Nr"), (21, "Bemerkung")), Row(21, (1, "F-1"), (2, "Recht"), (4, "Maier"), (17, 9783000000), (21, "neu")),
                                                    Row(21, (1, "F-2"), (4, "ohne Titel")), Row(21, (1, "F-3"), (2, "Bau"), (6, "Linz"))}))
        CType(f.Plugin.Controls.Find("tbimportBuchDraralio", True).Single(), TextBox).Text = "buecher.xlsx"
        f.Click("Button43")
        ' F-2 has no title and takes no number, so F-3 gets 0043. invnr is BNR- plus nr, freienr
        ' comes from column 1 and isbn from column 17.
        Assert.Equal({"0041||alt||", "0042|BNR-0042|Recht|F-1|9783000000", "0043|BNR-0043|Bau|F-3|"}, f.Values("select nr, invnr, titel, freienr, isbn from t_bu_inventar order by nr"))
        ' 3 is F-2's sheet row, the header being row 1.
        Assert.Contains(f.Messages, Function(m) m.Contains("Kein Titel in Buchnr.  3"))
    End Sub

    ' The second book's library id does not fit its column: the whole list is rolled back.
    <Fact>
    Public Sub AFailedBookImportLeavesNoRows()
        Workbooks.Write("kaputt.xlsx", ("Tabelle1", {Row(21, (1, "Nr"), (21, "Bemerkung")), Row(21, (1, "F-1"), (2, "Recht")), Row(21, (1, "F-2"), (2, "Bau"), (20, New String("x"c, 60)))}))
        CType(f.Plugin.Controls.Find("tbimportBuchDraralio", True).Single(), TextBox).Text = "kaputt.xlsx"
        ' The numbering test shares this fixture and may have left rows, so the table is emptied
        ' first. An empty table afterwards then shows that F-1 was rolled back too.
        f.Execute("delete from t_bu_inventar")
        f.Click("Button43")
        Assert.Empty(f.Values("select 1 from t_bu_inventar"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Importdaten wurden rückgesetzt/gelöscht"))
    End Sub
End Class

Public Class SchadensmeldungenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub DamageReportsBecomeWorkOrders()
        f.Execute("insert into atv_auftrag (auftragsnummer) values ('alt')")
        ' No workbook has been written yet, so this click must leave the existing order untouched.
        f.Click("cmdAtvImport")
        Assert.Equal({"alt"}, f.Values("select auftragsnummer from atv_auftrag"))
        Dim report = Function(datum As Date, nr As String, kat As String, status As String) Row(18, (1, datum), (2, nr), (3, "Amt 1"), (4, "Linz"), (6, "Wasserschaden"), (7, kat), (9, 100), (12, status))
        Workbooks.Write("D:\Firma\SOLBEFEN\Betriebshaftpflicht.xlsx", ("Tabelle1", {Row(18, (1, "Datum"), (18, "Bemerkung")),
            report(New Date(2017, 3, 1), "S-1", "was", "offen"), report(New Date(2018, 1, 5), "S-2", "xy", "erledigt")}))
        f.Click("cmdAtvImport")
        ' Each order number is the report's year plus a six-digit counter that continues after the
        ' one existing order. Category 'was' becomes 49 and 'xy' 100; status 'offen' becomes 10
        ' and 'erledigt' 50.
        Assert.Equal({"2017-000002|S-1|Amt 1|49|10|2017-03-01", "2018-000003|S-2|Amt 1|100|50|2018-01-05"},
                     f.Values("select auftragsnummer, schadensnummer, dienststelle, kategorie, statusnum, to_char(beginndatum, 'YYYY-MM-DD') from atv_auftrag order by id"))
    End Sub
End Class

Public Class DienststelleWeTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub OfficesAreReplacedByTheirEconomicUnit()
        f.Execute("insert into atv_auftrag (dienststelle) values ('BA1'), ('BA2'), ('BA9')")
        Workbooks.Write("C:\TEMP\Kennziffern_BA+Strm.xls", ("Tabelle1", {Row(2, (1, "WE"), (2, "Dienststelle")), Row(2, (1, "100"), (2, "BA1")), Row(2, (1, "200"), (2, "BA2")), Row(2, (2, "ohne"))}))
        f.Click("Button19")
        ' Known offices become 3 followed by their WE, so BA1 with WE 100 turns into 3100. BA9 is
        ' not in the sheet and stays as it was, and the sheet row without a WE plays no part.
        Assert.Equal({"3100", "3200", "BA9"}, f.Values("select dienststelle from atv_auftrag order by id"))
        Assert.Contains("Dienstselle nicht vorhanden BA9", f.ProgressText)
    End Sub
End Class

Public Class SkNummerTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub OfficesAreSetByDamageNumber()
        f.Execute("insert into atv_auftrag (schadensnummer, dienststelle) values ('S-1', 'alt'), ('S-2', 'alt')")
        Workbooks.Write("C:\TEMP\Betriebshaftpflicht.xlsx", ("Tabelle1", {Row(3, (1, "Datum"), (3, "Dienststelle")), Row(3, (1, "x"), (2, "S-1"), (3, "SK 12")),
                                                                          Row(3, (1, "x"), (2, "S-2")), Row(3, (1, "x"), (2, "S-9"), (3, "SK 9"))}))
        f.Click("Button20")
        ' S-2 has no office in the sheet and keeps 'alt', while S-9 exists only in the sheet. Both
        ' are reported with their sheet rows, 3 and 4.
        Assert.Equal({"S-1|SK 12", "S-2|alt"}, f.Values("select schadensnummer, dienststelle from atv_auftrag order by id"))
        Assert.Contains("keine Dienstelle im Excel vorhanden(Zeile:3)", f.ProgressText)
        Assert.Contains("die Schadensnummer (S-9) ist in der Datenbank NICHT vorhanden (Zeile:4)", f.ProgressText)
    End Sub
End Class

Public Class RechnungenSparkasseTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub InvoicesOfBothYearsAreBookedToTheirProperty()
        Dim invoice = Function(nr As String, lieg As Object, kst As Object, netto As Object) Row(9, (1, nr), (2, "Betreff " & nr), (7, lieg), (8, kst), (9, netto))
        ' Each sheet is named after its year, which fills vorbuchnrjahr and dates every invoice in
        ' that sheet on the year's last day.
        Workbooks.Write("D:\Firma\RenreDex\SparkasseRechnungen.xlsx", ("2013", {Row(9, (1, "Nr"), (9, "Netto")), invoice("R1", 100, 12345, 50.5), invoice("R2", 200, -2146826246, 10)}),
                        ("2014", {Row(9, (1, "Nr"), (9, "Netto")), invoice("R3", 100, 7, 20)}))
        f.Click("cmdRechnungsimport")
        ' Property 100 becomes 000100-001. Cost centre 12345 is stored as 00012345 in the first
        ' sheet, 7 as 0007 in the second, and -2146826246 as -1.
        Assert.Equal({"R1|000100-001|00012345|2013-12-31|50.5|2013", "R2|000200-001|-1|2013-12-31|10|2013", "R3|000100-001|0007|2014-12-31|20|2014"},
                     f.Values("select rechnungsnr, liegid, kostenstellenid, to_char(rechnungsdatum, 'YYYY-MM-DD'), bruttobetrag::text, vorbuchnrjahr from T_RV_RECHNUNGEN order by id"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Insert erfolgreich"))
    End Sub
End Class

Public Class RechnungenJahrTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    Private Sub Import(file As String, button As String)
        Dim invoice = Function(nr As String, kst As Object, konto As Object) Row(10, (1, nr), (4, New Date(2016, 6, 1)), (6, 10), (7, 99), (8, "Text " & nr), (9, kst), (10, konto))
        Workbooks.Write(file, ("Rechnungen", {Row(10, (1, "Kopf")), Row(10, (1, "Kopf")), Row(10, (1, "Kopf")),
                                             invoice("R1", 10000123, 4711), invoice("R2", 20004567, 9999), invoice("R3", 30009999, Nothing)}),
                        ("Kostenstellen", {Row(3, (1, "KST")), Row(3, (1, "4567"), (3, 300)), Row(3, (1, "1111"), (3, 0))}))
        f.Click(button)
    End Sub

    <Fact>
    Public Sub Invoices2016TakeTheirPropertyFromCostCentreAndAccount()
        f.Execute("delete from T_RV_RECHNUNGEN; delete from t_fm_konten; insert into T_LIEGENSCHAFT (liegid) values ('000123');
insert into t_fm_konten (konto_nr, konto_uid) values ('4711', 'a0eebc99-9c0b-4ef8-bb6d-6bb9bd380a11');")
        Import("M:\CAFM\Downloads\Mustermann\01_Subkontierung_2016_aus_Benchmarking.xlsx", "Button25")
        ' Three header rows put the invoices on sheet rows 4 to 6. R1's cost centre ends in 000123
        ' and gets that property. R2's ends in 4567, which the Kostenstellen sheet pairs with 300.
        ' R3's property 000999 has no T_LIEGENSCHAFT row, so it is logged but still booked. Only
        ' account 4711 exists, so only R1 gets a konto_uid.
        Assert.Equal({"R1|000123-001|10000123|a0eebc99-9c0b-4ef8-bb6d-6bb9bd380a11|2016", "R2|000300-001|20004567||2016", "R3|000999-001|30009999||2016"},
                     f.Values("select rechnungsnr, liegid, kostenstellenid, konto_uid, vorbuchnrjahr from T_RV_RECHNUNGEN order by id"))
        ' The log lines are read from the most recently opened FInfoLog window.
        Dim log = Application.OpenForms.OfType(Of GarlaRen.FInfoLog)().Last().TextBox1.Text
        Assert.Contains("Kontonr. nicht vorhanden 9999", log)
        Assert.Contains("keine Liegid zu Zeile: 6  Kostenstelle:30009999  LIEGID:000999", log)
    End Sub

    <Fact>
    Public Sub Invoices2017AreBookedTheSameWay()
        f.Execute("delete from T_RV_RECHNUNGEN; delete from t_fm_konten;")
        Import("D:\Firma\RenreDex\Mappe3.xlsx", "Button30")
        ' vorbuchnrjahr here comes from the button, not from the invoice dates, which the shared
        ' sheet leaves unchanged.
        Assert.Equal({"R1|000123-001|2017", "R2|000300-001|2017", "R3|000999-001|2017"}, f.Values("select rechnungsnr, liegid, vorbuchnrjahr from T_RV_RECHNUNGEN order by id"))
    End Sub
End Class
