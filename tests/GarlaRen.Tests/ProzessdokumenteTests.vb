''' <summary>
''' Each class checks one import or maintenance action of the plugin by the same steps: seed tables,
''' workbooks, files or host lookups, click the button by its control name, then compare rows and
''' collected messages. Every class receives the shared Fixture through xUnit's IClassFixture, so
''' one instance serves all tests of that class. f.Values returns each result row as its columns
''' joined by "|", with NULL as an empty field, which is why expected values look like
''' "12|5|1360|11". The seeding has to happen before the click, because each action reads its input
''' only when it runs.
''' </summary>
Public Class DocZuweisungTests
    Implements IClassFixture(Of Fixture)
    ''' <summary>
    ''' Injected by xUnit in the constructor and only read afterwards; the other classes here keep
    ''' their fixture in the same way.
    ''' </summary>
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub DocZuweisungAssignsTheFictivePropertysContractDocuments()
        ' Of the four documents, only docids 5 and 6 come back after the click; 7 has the prefix
        ' 000100 and 8 has category 2070, so both are left out. The preset row for contract 99 is
        ' gone, so the action rebuilds the table rather than adding to it.
        f.Execute("insert into t_pm_doc_zuw (vertragsid) values (99);
insert into t_doc_ext (categoryid, wid, rkv_id, docid) values (1360, 11, '000977-12', 5), (1350, 10, '000977-13', 6), (1360, 11, '000100-14', 7), (2070, 1, '000977-15', 8);")
        f.Click("cmdProcessDokumenteZuw")
        ' The contract id comes from the part of rkv_id after the hyphen, so '000977-12' yields
        ' vertragsid 12, and category and wid are copied unchanged.
        Assert.Equal({"12|5|1360|11", "13|6|1350|10"}, f.Values("select vertragsid, docid, categoryid, wid from t_pm_doc_zuw order by docid"))
    End Sub
End Class

Public Class VertraegeTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub VertragsimportReplacesTheContractsWithTheWorkbooks()
        ' The old document 'alt' and contract 1 are absent from the results below, so the import
        ' replaces existing contracts; AKS1 is mapped to liegid 000100.
        f.Execute("insert into T_LIEGENSCHAFT (liegid, lfnr) values ('000100', 'AKS1'); insert into t_pm_doc (bezeichnung) values ('alt'); insert into t_pm_vertrag (vertragsid) values (1);")
        ' Only AKS, name and the waiver cell at position 27 vary between rows, so the three
        ' imported contracts differ only in those fields.
        Dim contract = Function(aks As String, name As String, verzicht As Object) Row(52, (1, aks), (2, name), (3, "Miete"), (10, "Mietvertrag"), (17, "120"),
                                                                          (20, New Date(2015, 1, 1)), (21, New Date(2030, 12, 31)), (27, verzicht), (31, 1500), (38, "Notiz"), (46, 9.5), (52, "Ende"))
        ' The sheet starts with a header row; AKS9 has no matching property, which tests the empty
        ' rkvid case.
        Workbooks.Write("C:\temp\Vertragsdaten.xlsx", ("ÜbernahmeTabelle", {Row(52, (1, "AKS")), contract("AKS1", "Filiale", New Date(2020, 6, 30)),
                                                                           contract("AKS9", "Lager", "10 Jahre"), contract("AKS1", "Garage", Nothing)}))
        f.Click("cmdImportVertraege")
        ' bezeichnung joins the name and the type cell with " - ", and bemerkung joins cells 38
        ' and 52, each followed by CRLF.
        Assert.Equal({"Mietvertrag|G|Filiale - Miete|2015-01-01|2030-12-31|000100|Notiz" & vbCrLf & "Ende" & vbCrLf, "Mietvertrag|G|Lager - Miete|2015-01-01|2030-12-31||Notiz" & vbCrLf & "Ende" & vbCrLf,
                      "Mietvertrag|G|Garage - Miete|2015-01-01|2030-12-31|000100|Notiz" & vbCrLf & "Ende" & vbCrLf},
                     f.Values("select typ, status, bezeichnung, to_char(laufzeitvon, 'YYYY-MM-DD'), to_char(laufzeitbis, 'YYYY-MM-DD'), rkvid, bemerkung from t_pm_doc order by autoid"))
        ' A date waiver lands in datumkuevvm and a text waiver in kuendigungsverzichtvm; Nothing
        ' leaves both fields empty.
        Assert.Equal({"AKS1|2020-06-30|", "AKS9||10 Jahre", "AKS1||"}, f.Values("select aks, to_char(datumkuevvm, 'YYYY-MM-DD'), kuendigungsverzichtvm from t_pm_doc_miete order by autoid"))
        Assert.Equal({"1500", "1500", "1500"}, f.Values("select auftragswertnetto from t_pm_vertrag order by id"))
        ' Commas become dots so the decimal comparison holds regardless of the database's number
        ' formatting.
        Assert.Equal({"9.5", "9.5", "9.5"}, f.Values("select preis from T_PM_VERTRAG_PREISHISTORIE order by id").Select(Function(v) v.Replace(",", ".")))
        Assert.Contains(f.Messages, Function(m) m.Contains("3 Verträge hinzugefügt"))
    End Sub
End Class

Public Class FiktiveLiegenschaftTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub FiktiveLiegenschaftMovesTheContractDocumentsToTheFixedPath()
        ' Sets the configured base folder that moved contract documents are placed under.
        TORTERIO.PropertyService.Values("RKVView.ProzessDokumente.PfadAllgemeineVertraege") = Path.Combine(f.WorkDir, "PM_PfadVertrag")
        Directory.CreateDirectory(Path.Combine(f.WorkDir, "Archiv"))
        ' Only document 5 has a real file; document 6 ('fehlt') points at a file that does not
        ' exist, which tests the missing-file branch.
        File.WriteAllText(Path.Combine(f.WorkDir, "Archiv", "Vertrag1.pdf"), "pdf")
        f.Execute(String.Format("insert into ixdoc (id, path, label, ext, rkvid) values (5, '{0}', 'Vertrag1', 'pdf', '000977-12'), (6, '{0}', 'fehlt', 'pdf', '000977-13');
insert into t_doc_ext (categoryid, wid, rkv_id, docid) values (1360, 11, '000977-12', 5), (1350, 10, '000977-13', 6);", Path.Combine(f.WorkDir, "Archiv")))
        f.Click("cmdFiktiveLiegenschaft")
        ' The subfolder name is built from the number after the hyphen in rkv_id '000977-12'.
        Dim target = Path.Combine(f.WorkDir, "PM_PfadVertrag", "VergabeDokumente_12")
        Assert.True(File.Exists(Path.Combine(target, "Vertrag1.pdf")))
        ' The moved document gets rkvid PMDoc-12 and its new folder, while the missing one keeps
        ' its old rkvid and path.
        Assert.Equal({"5|PMDoc-12|" & target, "6|000977-13|" & Path.Combine(f.WorkDir, "Archiv")}, f.Values("select id, rkvid, path from ixdoc order by id"))
        Assert.Equal({"5|PMDoc-12", "6|000977-13"}, f.Values("select docid, rkv_id from t_doc_ext order by docid"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Dokument nicht vorhanden Docid:6"))
    End Sub
End Class

Public Class PfadLiegenschaftTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub FiktiveLiegenschaftOeffnenOpensTheFolderTheHostNames()
        Directory.CreateDirectory(Path.Combine(f.WorkDir, "Liegenschaften", "000977"))
        File.WriteAllText(Path.Combine(f.WorkDir, "Liegenschaften", "000977", "Plan.pdf"), "")
        ' The host lookup key joins the property id, tree name and module with "|"; its value is
        ' the folder the button opens.
        TORTERIO.PlugInLib.PlugInManager.Instance.Information("000977|FMS Baum|objman") = Path.Combine(f.WorkDir, "Liegenschaften", "000977")
        f.Click("cmdPfadLiegenschaft")
        Dim listing = Path.Combine(f.WorkDir, "explorer.out")
        ' The listing file is written outside the click call, so the test polls up to 50 times at
        ' 100 ms, about 5 seconds, before asserting.
        For i = 1 To 50
            If File.Exists(listing) AndAlso File.ReadAllText(listing).Contains("Plan.pdf") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Contains("Plan.pdf", File.ReadAllText(listing))

        ' With no host entry the lookup fails, and the second click must report that no property
        ' was found.
        TORTERIO.PlugInLib.PlugInManager.Instance.Information.Clear()
        f.Click("cmdPfadLiegenschaft")
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Keine Liegenschaft im FMS-Baum gefunden"))
    End Sub
End Class

Public Class AkontoTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub AkontoUpdatesOrAddsTheRentOfEachContract()
        ' AKS1 already has a rent row with bkakonto 10, AKS2's contract uses rkvid '000200-001',
        ' and AKS3 has no akonto entry, so one run covers the update, insert and missing cases.
        f.Execute("
insert into T_LIEGENSCHAFT (liegid, lfnr) values ('000100', 'AKS1'), ('000200', 'AKS2'), ('000300', 'AKS3');
insert into t_pm_doc (autoid, bezeichnung, rkvid) values (1, 'Filiale', '000100'), (2, 'Lager', '000200-001'), (3, 'Büro', '000300');
insert into t_pm_doc_miete (vertragsid, bkakonto) values (1, 10);
insert into _akonto (aks, akonto) values ('AKS1', 150), ('AKS2', 80);")
        f.Click("Button12")
        ' Contract 1 goes from 10 to 150 in place, and contract 2 gets a new row with 80, so
        ' '000200-001' is matched to liegid 000200.
        Assert.Equal({"1|150", "2|80"}, f.Values("select vertragsid, bkakonto from t_pm_doc_miete order by vertragsid"))
        Assert.Contains(f.Messages, Function(m) m.Contains("zu der AKS:AKS3 gibt es keinen eintrag in der akonto Tabelle") AndAlso m.Contains("Update - Vertragsid:1") AndAlso m.Contains("Insert - Vertragsid:2"))
    End Sub
End Class

Public Class IndexJahrMonatTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub RefjahrMonatIsTakenFromTheLatestMatchingIndexValue()
        ' For contract 1, threshold 105 with increase 5 expects a base value of 100, which occurs
        ' in 2012/3 and 2014/7; the later entry is chosen. Threshold 210 finds no value, a null
        ' increase yields nothing, and '5%' behaves like '5'.
        f.Execute("
insert into t_pm_doc (autoid, bezeichnung, rkvid) values (1, 'Miete A', '3100'), (2, 'Miete B', '3200'), (3, 'ohne', '3300'), (4, 'Miete D', '3400');
insert into T_PM_DOC_ZUSATZ (vertragsid, index, steigerung, schwellenwertplus) values (1, 'VPI 2010', '5', '105'), (2, 'VPI 2010', '5', '210'), (3, 'VPI 2010', null, '1'), (4, 'VPI 2010', '5%', '105');
insert into T_PM_DOC_INDEX_VALUES (index_basisjahr, index_jahr, index_monat, index_value) values ('VPI 2010', 2012, 3, 100), ('VPI 2010', 2014, 7, 100), ('VPI 2010', 2016, 1, 101);")
        f.Click("Button18")
        Assert.Equal({"1|2014|7", "2||", "3||", "4|2014|7"}, f.Values("select vertragsid, anpassungsjahr, anpassungsmonat from T_PM_DOC_ZUSATZ order by vertragsid"))
        ' Only contract 2 is reported; contract 3 is skipped without a message.
        Assert.Contains(f.Messages, Function(m) m.Contains("kein Indexwert gefunden Miete B 3200"))
    End Sub
End Class

Public Class VersicherungsevidenzTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub VersicherungsevidenzImportsPoliciesWithCompanyAmountsAndCategories()
        ' The existing insurance record 'alt' must be removed while the 'Miete' record stays; the
        ' existing company gets autoid 1.
        f.Execute("insert into t_firmenverwaltung (firma) values ('VERSICHERUNG AG'); insert into t_pm_doc (typ, bezeichnung) values ('Versicherungsevidenz', 'alt'), ('Miete', 'bleibt');")
        ' Amounts use a dot as the thousands separator, and the category cell holds two entries
        ' separated by "; ".
        Dim policy = Function(firma As String, nr As Object, jahr As Object) Row(31, (1, firma), (2, nr), (3, "Auto"), (4, "KFZ; Haftpflicht"), (7, "10.000"), (8, "1.200"),
                                                                                 (10, New Date(2017, 1, 1)), (11, New Date(2017, 12, 31)), (20, jahr), (31, "Maier"))
        Workbooks.Write("C:\temp\Polizzenerhebung_VE_alle_Abt.xlsx", ("Erhebung 2017", {Row(31, (1, "Firma")), policy("Versicherung AG", "P-1", "2009"),
                                                                                         policy("Neue Versicherung", Nothing, "15.03.2012"), policy("Versicherung AG", "P-3", "2010")}))
        f.Click("Button27")
        ' "Versicherung AG" matches the upper-case 'VERSICHERUNG AG' as company 1; the row without
        ' a number is labelled with its sheet row 3, counting the header as row 1.
        Assert.Equal({"Miete|bleibt|", "Versicherungsevidenz|P-1|1", "Versicherungsevidenz|keine Polizzennummer Zeile:3|2", "Versicherungsevidenz|P-3|1"},
                     f.Values("select typ, bezeichnung, auftragnehmerid from t_pm_doc order by autoid"))
        ' Each policy adds two account rows, the insured sum and the premium, with the separators
        ' removed.
        Assert.Equal({"Versicherungssumme|10000", "Praemie|1200", "Versicherungssumme|10000", "Praemie|1200", "Versicherungssumme|10000", "Praemie|1200"},
                     f.Values("select kontoart, wert from T_FM_KONTO order by autoid"))
        ' A bare year becomes 1 January of that year, and a full date is kept as given.
        Assert.Equal({"Auto|01.01.2009", "Auto|15.03.2012", "Auto|01.01.2010"}, f.Values("select versichertesobjekt, erstzulassung from T_PM_DOC_VERSICHERUNG order by id"))
        Assert.Equal({"KFZ", "Haftpflicht", "KFZ", "Haftpflicht", "KFZ", "Haftpflicht"}, f.Values("select kategorie from T_PM_DOC_VERSICHERUNG_KATEGORIE order by id"))
        ' An unknown company is added to the company table and gets the next autoid, 2.
        Assert.Equal({"Neue Versicherung"}, f.Values("select firma from t_firmenverwaltung where autoid = 2"))
    End Sub
End Class

Public Class LansafenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub LansafenImportWritesThePriceHistoryOfEachIncrease()
        ' Both increase tags are read and 'Notiz' is ignored; txt carries the price after w= and
        ' the start date as yyyymmdd after d=.
        f.Execute("
insert into t_pm_doc (autoid, external_id) values (1, 501), (2, 502);
insert into lansafen_keylogic.Q_LANSAFENTree (objid, tag, txt) values
  (501, 'Mieterhöhung', 'w=100 d=20150101 n=1'), (501, 'Erhöhung Miete', 'w=120 d=20170101 n=2'), (502, 'Mieterhöhung', 'w=50 d=20160301 n=1'), (502, 'Notiz', 'x');")
        f.Click("Button29")
        ' An increase ends the day before the next one for the same contract starts (2017-01-01
        ' gives 2016-12-31); the latest increase stays open.
        Assert.Equal({"1|1|100|2015-01-01|2016-12-31", "1|1|120|2017-01-01|", "2|1|50|2016-03-01|"},
                     f.Values("select vertragrefid, typ, preis, to_char(preisvon, 'YYYY-MM-DD'), to_char(preisbis, 'YYYY-MM-DD') from T_PM_VERTRAG_PREISHISTORIE order by id"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("durch"))
    End Sub
End Class

Public Class DienstwohnungenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub DienstwohnungenCreateTenantsAreasAndAssignments()
        ' Person 0000001 with type 55 is missing from the results while type 45 remains, so
        ' existing type-55 persons are removed; the tenant 'alt' is removed as well.
        f.Execute("insert into T_FMS_PERSON (pnr, perstype) values ('0000001', 55), ('0000002', 45); insert into t_miet_mieter (name) values ('alt');")
        Dim flat = Function(lieg As String, name As String, mieter As String, pnr As Object, seit As Object) Row(50, (1, lieg), (3, name), (4, "Top 1"), (8, "65 M²"), (9, "Keller"),
                                                                                                         (10, mieter), (11, "Dienststelle 3"), (12, pnr), (50, seit))
        ' The sheet covers a new tenant, a 'f r e i' flat, a second tenant, a repeated tenant and
        ' an empty tenant cell.
        Workbooks.Write("D:\Firma\SOLBEFEN\Dienstwhg-Stand-30-06-2018.xlsx", ("Tabelle1", {Row(50, (1, "Lieg"), (50, "seit")),
            flat("100", "Wohnung A", "Eva Bauer", 42, New Date(2016, 5, 1)), flat("100", "Wohnung B", "f r e i", Nothing, Nothing),
            flat("300", "Wohnung D", "Max Huber", 43, Nothing), flat("200", "Wohnung C", "Eva Bauer", 42, Nothing), flat("400", "Wohnung E", Nothing, Nothing, Nothing)}))
        f.Click("Button32")
        ' PNR 42 is padded to seven digits, and "Eva Bauer" is split into surname Bauer and first
        ' name Eva.
        Assert.Equal({"0000002|45||", "0000042|55|Bauer|Eva", "0000043|55|Huber|Max"}, f.Values("select pnr, perstype, fnam, vnam from T_FMS_PERSON order by pnr"))
        Assert.Equal({"Bauer Eva|0000042", "Huber Max|0000043"}, f.Values("select name, pnr from t_miet_mieter order by mieter_id"))
        ' The area text "65 M²" is stored as 65.
        Assert.Equal({"65|Keller", "65|Keller"}, f.Values("select flaechemv, aufbewahrung from T_MIET_VERTRAG"))
        ' rkv_id is "3", then the Lieg value, then "-001" (100 gives 3100-001). The description
        ' prefixes column 4 with "DW ", and without a start date 19900101000000 is used.
        Assert.Equal({"3100-001|Wohnung A|DW Top 1|20160501000000", "3100-001|Wohnung B|DW Top 1|19900101000000", "3300-001|Wohnung D|DW Top 1|19900101000000",
                      "3200-001|Wohnung C|DW Top 1|19900101000000", "3400-001|Wohnung E|DW Top 1|19900101000000"},
                     f.Values("select rkv_id, name, ""desc"", date_from from t_miet_areal order by areal_id"))
        ' Vacant flats are assigned tenant id 0, and the repeated Eva Bauer reuses tenant 2.
        Assert.Equal({"Wohnung A|2|Bauer Eva", "Wohnung B|0|", "Wohnung D|3|Huber Max", "Wohnung C|2|Bauer Eva", "Wohnung E|0|"},
                     f.Values("select a.name, z.mieter_id, m.name from T_MIET_MIETER_ZUW z join t_miet_areal a on a.areal_id = z.areal_id left join t_miet_mieter m on m.mieter_id = z.mieter_id order by a.areal_id"))
        ' The second Eva Bauer at index 5 is reported rather than created again.
        Assert.Contains(f.Messages, Function(m) m.Contains("Person NICHT angelegt. PNR bereits vorhanden /idx:5 0000042"))
    End Sub
End Class

Public Class VertraegeVeldatecTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub VeldatecContractsAreImportedForKnownProperties()
        ' Only property 3100 exists, so the second contract's property "999" becomes 3999 and is
        ' rejected.
        f.Execute("insert into T_LIEGENSCHAFT (liegid) values ('3100')")
        Dim contract = Function(liegid As String, firma As String) Row(32, (2, "Wartung"), (4, liegid), (12, firma), (13, "Lift"), (14, "Hauptstraße 1"), (15, "4020"), (16, "Linz"),
                                                                        (17, "Direktvergabe"), (19, New Date(2018, 1, 1)), (21, New Date(2020, 12, 31)), (22, 1200), (25, 0.25), (29, "AZ-1"), (32, "Notiz"))
        ' The first two sheet rows are headers and are skipped.
        Workbooks.Write("C:\temp\Vertraege_VELDATEC.xlsx", ("Tabelle1", {Row(32, (1, "Verträge")), Row(32, (2, "Typ")), contract("100", "Lift AG"), contract("999", "Niemand")}))
        f.Click("Button17")
        Assert.Equal({"1|Wartung|G|Lift AG - Lift|3100|2018-01-01|2020-12-31|Notiz"},
                     f.Values("select autoid, typ, status, bezeichnung, rkvid, to_char(laufzeitvon, 'YYYY-MM-DD'), to_char(laufzeitbis, 'YYYY-MM-DD'), bemerkung from t_pm_doc"))
        Assert.Equal({"1|Direktvergabe|1200|AZ-1"}, f.Values("select vertragsid, verfahrensart, auftragswertnetto, az from T_PM_VERTRAG"))
        ' The increase 0.25 is stored as the text "25%".
        Assert.Equal({"1|Hauptstraße 1|4020|Linz|25%"}, f.Values("select vertragsid, anschrift, plz, ort, steigerung from T_PM_DOC_ZUSATZ"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Keine Liegenschaft vorhanden(3999)") AndAlso m.Contains("1 Verträge hinzugefügt"))
    End Sub
End Class
