''' <summary>
''' Checks the person and company imports. Most tests write a workbook or CSV file at the path the
''' button reads, click the button and compare pipe-joined rows of the person, phone-directory and
''' company tables, together with the summary message. The expected data show that new people and
''' companies take the next free number in their range and that numbers from a sheet are brought to
''' seven characters. Existing entries are either updated in place or skipped with a note. The
''' company tests share the Company helper, which lays out one 29-column row of the company list.
''' </summary>
Public Class PersZalsavexTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub PersMagLinzCopiesTheLeavingDatesAsUpdates()
        ' Only 0000001 has a leaving date, so only it yields a statement.
        f.Execute("insert into T_FMS_PERSON (pnr, dvernr, ausdat) values ('0000001', '1', '31.12.2016'), ('0000002', '1', null)")
        f.Click("Button3")
        ' The statements go to the clipboard one per line, each ending in a line break.
        Assert.Equal("update t_fms_person set ausdat='31.12.2016' where pnr='0000001' and dvernr='1'" & vbCrLf, Clipboard.GetText())
    End Sub
End Class

Public Class PersSparkasseTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub PersonenimportAddsAndUpdatesStaffByNumber()
        ' 0000002 and 0000003 exist already, and only 0000002 has a phone-directory row.
        f.Execute("insert into T_FMS_PERSON (pnr, dvernr, vnam) values ('0000002', '1', 'alt'), ('0000003', '1', 'alt'); insert into T_telvz_vwMitarbeiterErw (id) values ('0000002');")
        Dim header As Object() = {"EN", "GN", "SN", "TIT", "AOU", "QFNOU", "FMTXT", "ZiNr", "TN", "RMB"}
        ' Builds one data row whose e-mail is derived from the first name.
        Dim person = Function(pnr As Object, vn As String, nn As String) New Object() {pnr, vn, nn, "Mag.", "OE1", "Organisation 1", "Linz", "12", "0732 1", vn & "@bank.at"}
        ' 12300001 (stored as 2300001) and 0000009 are added and 0000002 and 0000003 changed. The
        ' row without a number counts as missing a PNR and 80000001 as not taken. The last sheet
        ' row is still read.
        Workbooks.Write("D:\Firma\RenreDex\Personalmanagement\Persdaten.xlsx", ("Tabelle1", {header, person("12300001", "Eva", "Bauer"), person("0000002", "Max", "Huber"), person("0000003", "Ida", "Ohnedetail"),
                                                                                           person("80000001", "Lang", "Nummer"), person(Nothing, "Ohne", "Nummer"), person("0000009", "Letzte", "Zeile")}))
        f.Click("cmdPersSparkasse")
        ' ident is the surname followed by the first name.
        Assert.Equal({"0000002|Max|Huber|Huber Max|Mag.|OE1|Organisation 1|12", "0000003|Ida|Ohnedetail|Ohnedetail Ida|Mag.|OE1|Organisation 1|12",
                      "0000009|Letzte|Zeile|Zeile Letzte|Mag.|OE1|Organisation 1|12", "2300001|Eva|Bauer|Bauer Eva|Mag.|OE1|Organisation 1|12"},
                     f.Values("select pnr, vnam, fnam, ident, atitl, dstnrz, orgbez, zimmernr from T_FMS_PERSON order by pnr"))
        ' Every imported person ends with a directory row holding extension and e-mail, whether or
        ' not one existed before.
        Assert.Equal({"0000002|0732 1|Max@bank.at", "0000003|0732 1|Ida@bank.at", "0000009|0732 1|Letzte@bank.at", "2300001|0732 1|Eva@bank.at"}, f.Values("select id, klappe, email from T_telvz_vwMitarbeiterErw order by id"))
        Assert.Contains(f.Messages, Function(m) m.Contains("2 Personen hinzugefügt" & vbCrLf & "2 Personen geändert" & vbCrLf & "1 Personen haben keine PNR eingetragen" & vbCrLf & "1 Personen wurden nicht übernommen"))
    End Sub
End Class

Public Class PersObsariaTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub ObsariaImportNumbersNewPeopleAfterTheHighestA()
        ' A000007 is the highest A number; 9000001 lies outside that range.
        f.Execute("insert into T_FMS_PERSON (pnr, pnrextern) values ('A000007', 'X1'), ('9000001', 'X2')")
        ' Builds a 12-column seat row: external number in column 1, room in 3, name in 4, leaving
        ' date in 11 and entry date in 12.
        Dim seat = Function(nn As Object, ort As String, name As String, ein As Object, aus As Object) Row(12, (1, nn), (3, ort), (4, name), (11, aus), (12, ein))
        ' A cell may hold several people separated by line breaks, matched line by line across
        ' number, name and entry date. Both date styles become dd.MM.yy.
        Workbooks.Write("C:\temp\2016_Sitzplanung_20160804.xlsx", ("Tabelle1", {Row(12, (1, "Personalnummer"), (12, "Eintritt")),
            seat("N1" & vbLf & "N2", "Zimmer 1", "Eva Maria Bauer" & vbLf & "Max Huber", "01.03.2016" & vbLf & "2016-04-01 00:00:00", Nothing),
            seat("X1", "Zimmer 2", "Alt Person", Nothing, Nothing), seat(Nothing, "Zimmer 3", "Niemand", Nothing, Nothing), seat("N9", "", "Letzte Zeile", Nothing, Nothing)}))
        f.Click("cmdPersImportOBSARIA")
        ' New people get A000008 to A000010. The last name word becomes the surname and the rest,
        ' with its trailing space, the first name. X1 is already known and reported as a
        ' duplicate, and the row without a number is reported as row 4.
        Assert.Equal({"9000001|X2|||", "A000007|X1|||", "A000008|N1|Eva Maria |Bauer|01.03.16", "A000009|N2|Max |Huber|01.04.16", "A000010|N9|Letzte |Zeile|"},
                     f.Values("select pnr, pnrextern, vnam, fnam, eindat from T_FMS_PERSON order by pnr"))
        Assert.Contains(f.Messages, Function(m) m.Contains("3 Personen hinzugefügt") AndAlso m.Contains("Keine PNR in Zeile 4") AndAlso m.Contains("Doppelte X1, "))
    End Sub
End Class

Public Class KuerzelTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub KuerzelAreSetOnTheMatchingStaff()
        f.Execute("insert into T_FMS_PERSON (pnr) values ('B700012'), ('B700345')")
        ' Column 5 holds the number and column 2 the short name; 12 becomes B700012.
        Workbooks.Write("M:\CAFM\Downloads\Mustermann\Kukurz_bereinigt_161007.xlsx", ("Tabelle1", {Row(5, (1, "Name"), (5, "Nr")),
            Row(5, (2, "EB"), (5, 12)), Row(5, (2, "XX"), (5, 999)), Row(5, (2, "MH"), (5, 345))}))
        f.Click("Button14")
        ' 999 gives B700999, which no person has, so it is reported and only two people change.
        Assert.Equal({"B700012|EB", "B700345|MH"}, f.Values("select pnr, knam from T_FMS_PERSON order by pnr"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Keine Passende PNR im Excel gefunden (B700999)") AndAlso m.Contains("2 Personen geändert"))
    End Sub
End Class

Public Class CsvPersonenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub ImportschnittstelleRebuildsTheStagingTableFromTheFile()
        ' Dropping the staging table first shows that the import creates it.
        f.Execute("drop table DI.CSV_PersonenImport")
        Directory.CreateDirectory("C:\temp\ImportFiles")
        ' Header fields become column names, with Vor Name keeping its space; the extra field in
        ' the last line is dropped.
        File.WriteAllLines(Path.Combine("C:\temp\ImportFiles", "Mappe1_Teldaten.csv"), {"PNR;Vor Name;Fnam", "0000001;Eva;Bauer", "0000002;Max;Huber;zu viel"})
        f.Click("Button4")
        ' A row added between runs is gone after the second run, so each run rebuilds the table.
        f.Execute("insert into DI.CSV_PersonenImport (pnr) values ('alt')")
        f.Click("Button4")
        Assert.Equal({"0000001|Eva|Bauer", "0000002|Max|Huber"}, f.Values("select pnr, ""vor name"", fnam from DI.CSV_PersonenImport order by pnr"))
    End Sub
End Class

Public Class FirmenSparkasseTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    ''' <summary>
    ''' Lays out one company row: type, lfnr, name, address, phones, e-mail, two contact people with
    ''' their phone and mail fields, and the trade in column 29.
    ''' </summary>
    Friend Shared Function Company(typ As Object, lfnr As String, firma As String, ansp1 As String, ansp2 As String) As Object()
        Return Row(29, (1, typ), (2, lfnr), (9, firma), (11, "Gasse 1"), (13, "4020"), (14, "Linz"), (16, "0732"), (17, "0733"), (18, firma & "@x.at"),
                   (19, ansp1), (20, "1"), (21, "2"), (22, "3"), (23, "a@x.at"), (24, ansp2), (29, "Hausverwaltung"))
    End Function

    <Fact>
    Public Sub VermieterImportReplacesCompaniesAndTheirContacts()
        f.Execute("insert into T_LIEGENSCHAFT (liegid, lfnr) values ('000100', 'L1'); insert into t_firmenverwaltung (firma) values ('alt');")
        ' Without the workbook, the existing company list stays untouched.
        f.Click("cmdImportFirmenSparkasse")
        Assert.Equal({"alt"}, f.Values("select firma from t_firmenverwaltung"))
        ' Type 1 rows are skipped. Of the two remaining L1 rows, only the type 2 company is
        ' expected to get property 000100 through T_LIEGENSCHAFT.lfnr.
        Workbooks.Write("C:\temp\Firmenliste.xlsx", ("Hausverwalter", {Row(29, (1, "Typ"), (29, "Gewerk")), Company(2, "L1", "HV Linz", "Maier", "Huber"),
                                                                        Company(3, "L9", "HV Wels", Nothing, Nothing), Company(1, "L1", "Privat", "X", Nothing), Company(3, "L1", "HV Steyr", Nothing, Nothing)}))
        f.Click("cmdImportFirmenSparkasse")
        ' The earlier company is gone after a successful run, so the import replaces the list.
        Assert.Equal({"HV Linz|000100|Hausverwaltung|4020", "HV Wels||Hausverwaltung|4020", "HV Steyr||Hausverwaltung|4020"}, f.Values("select firma, liegid, gewerk, plz from t_firmenverwaltung order by autoid"))
        ' Only the type 2 company lists contacts, and both become Verwalter in sheet order.
        Assert.Equal({"HV Linz|Maier|Verwalter", "HV Linz|Huber|Verwalter"},
                     f.Values("select f.firma, a.ansprechperson, a.funktion from T_FIRMENVERWALTUNG_ANSPRECHPARTNER a join t_firmenverwaltung f on f.autoid = a.firmenid order by a.id"))
        Assert.Contains(f.Messages, Function(m) m.Contains("3 Firmen hinzugefügt"))
    End Sub
End Class

Public Class FirmenEigentuemerTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub EigentuemerImportAddsOwnersAndExtendsKnownContacts()
        ' Company 1 already has the first contact as Verwalter, and company 2 has a contact with
        ' the same name as the sheet's second one.
        f.Execute("insert into t_firmenverwaltung (firma) values ('HV Linz'), ('Bau AG'); insert into T_FIRMENVERWALTUNG_ANSPRECHPARTNER (firmenid, ansprechperson, funktion) values (1, 'Maier', 'Verwalter'), (2, 'Gruber', 'Verwalter');")
        Workbooks.Write("C:\temp\FirmenlisteEigentuemer.xlsx", ("Hausverwalter", {Row(29, (1, "Typ"), (29, "Gewerk")), FirmenSparkasseTests.Company(3, "L1", "HV Linz", "Maier", Nothing),
                                                                                 FirmenSparkasseTests.Company(3, "L1", "HV Linz", "Gruber", Nothing), FirmenSparkasseTests.Company(2, "L2", "Eigentümer AG", "Berger", Nothing)}))
        f.Click("cmdImportFirmenSparkasseEigentuemer")
        Assert.Equal({"HV Linz", "Bau AG", "Eigentümer AG"}, f.Values("select firma from t_firmenverwaltung order by autoid"))
        ' A known company is not added again. Its existing contact becomes Verwalter/Eigentümer,
        ' and the second name is added to company 1 as Eigentümer despite the same name at company
        ' 2. The new company 3 gets its contact as Eigentümer.
        Assert.Equal({"1|Maier|Verwalter/Eigentümer", "2|Gruber|Verwalter", "1|Gruber|Eigentümer", "3|Berger|Eigentümer"}, f.Values("select firmenid, ansprechperson, funktion from T_FIRMENVERWALTUNG_ANSPRECHPARTNER order by id"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Firma bereits vorhanden (HV Linz)") AndAlso m.Contains("1 Firmen hinzugefügt"))
    End Sub
End Class

Public Class FirmenToPersonTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub CompaniesAndTheirContactsBecomePeople()
        ' 8000005 is the highest person number and the second company already exists as a person;
        ' the third is marked deleted.
        f.Execute("
insert into T_FMS_PERSON (pnr, ident, perstype) values ('8000001', 'Alt', 10005), ('8000005', 'Da GmbH', 1);
insert into t_firmenverwaltung (firma, plz, ort, adresse, email, tel) values ('Bau GmbH', '4020', 'Linz', 'Weg 1', 'bau@x.at', '0732'), ('Da GmbH', '', '', '', '', ''), ('Weg GmbH', '', '', '', '', '');
update t_firmenverwaltung set geloescht = '1' where firma = 'Weg GmbH';
insert into t_firmenverwaltung (firma) select 'Z-Firma ' || g from generate_series(10, 29) g;
insert into T_FIRMENVERWALTUNG_ANSPRECHPARTNER (firmenid, ansprechperson, telefon, mobil) values (1, 'Maier', '1', '2');")
        f.Click("cmdFirmeToPerson")
        ' 8000001 of type 10005 is gone, and numbering continues from 8000005. The first company
        ' gets 8000006 and its contact, named together with the company, gets 8000007 of type
        ' 10010. The already known company is reported and the deleted one is left out.
        Assert.Equal({"8000005|Da GmbH|1", "8000006|Bau GmbH|10005", "8000007|Maier (Firma: Bau GmbH)|10010"}, f.Values("select pnr, ident, perstype from T_FMS_PERSON where pnr < '8000008' order by pnr"))
        ' Directory rows use department 999; the company phone goes to klappe and the contact's
        ' mobile to handy.
        Assert.Equal({"8000006|999|bau@x.at|0732|", "8000007|999||1|2"}, f.Values("select id, abteilungsid, email, klappe, handy from T_telvz_vwMitarbeiterErw where id < '8000008' order by id"))
        ' The 20 generated companies follow as 8000008 to 8000027.
        Assert.Equal({"20|8000027|Z-Firma 29"}, f.Values("select count(*), max(pnr), max(ident) from T_FMS_PERSON where ident like 'Z-Firma%'"))
        ' Both person types are expected in the type table.
        Assert.Equal({"10005|Firma", "10010|FirmaAnsprechpartner"}, f.Values("select id, bezeichnung from T_FMS_PERSON_TYP order by id"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Firma(Firmenname:Da GmbH) ist bereits in der Datenbank vorhanden"))
    End Sub
End Class

Public Class FirmenNachziehenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub DocumentsGetTheCompanyOfTheirOwnProperty()
        ' Company 1 belongs to 000100 and a second one with the same name to 000300. The documents
        ' point at company 1 from several properties, and document 4 points at -1.
        f.Execute("
insert into t_firmenverwaltung (firma, liegid, tel) values ('Bau GmbH', '000100', '0732'), ('Bau GmbH', '000300', '0733');
insert into T_FIRMENVERWALTUNG_ANSPRECHPARTNER (firmenid, ansprechperson) values (1, 'Maier');
insert into t_doc_ext (docid, rkv_id, firmenid) values (1, '000200-001', 1), (2, '000300-001', 1), (3, '000100-001', 1), (4, '000400-001', -1);")
        f.Click("cmdFirmenNachziehen")
        ' Document 1 on 000200 has no company for its own property, so company 1 is copied as 3
        ' with liegid 000200 and the same phone.
        Assert.Equal({"1|Bau GmbH|000100|0732", "2|Bau GmbH|000300|0733", "3|Bau GmbH|000200|0732"}, f.Values("select autoid, firma, liegid, tel from t_firmenverwaltung order by autoid"))
        ' The copy also receives company 1's contact.
        Assert.Equal({"1|Maier", "3|Maier"}, f.Values("select firmenid, ansprechperson from T_FIRMENVERWALTUNG_ANSPRECHPARTNER order by id"))
        ' Document 2 moves to company 2 of 000300, document 3 keeps 1 and document 4 keeps -1.
        Assert.Equal({"1|3", "2|2", "3|1", "4|-1"}, f.Values("select docid, firmenid from t_doc_ext order by docid"))
    End Sub
End Class

Public Class FirmenUpdateTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub FirmenUpdateSetsRegisterCustomerAndAdviser()
        f.Execute("insert into T_FMS_PERSON (pnr, knam) values ('B700012', 'EB'); insert into t_firmenverwaltung (firma) values ('A'), ('B'), ('C');")
        ' Row columns: 1 id (autoid), 3 name, 33 register number, 34 customer number, 35 adviser
        ' short name, 36 active flag.
        Dim company = Function(id As Object, name As String, betreuer As Object, aktiv As String) Row(36, (1, id), (3, name), (33, "FN-" & name), (34, "K-" & name), (35, betreuer), (36, aktiv))
        Workbooks.Write("M:\CAFM\Downloads\Muster\01 Firmenliste_20160914_Kunden.xlsx", ("Firmendaten CAFM", {Row(36, (1, "ID"), (36, "Aktiv")),
            company(1, "A", "EB", "JA"), company(2, "B", "ZZ", "NEIN"), company(3, "C", Nothing, "JA")}))
        f.Click("Button15")
        ' EB resolves to B700012 with a trailing semicolon. An unknown or missing adviser leaves
        ' the field empty, and JA/NEIN become 1/0.
        Assert.Equal({"1|FN-A|K-A|B700012;|1", "2|FN-B|K-B||0", "3|FN-C|K-C||1"}, f.Values("select autoid, firmenbuchnr, kundennr, betreuer, aktivebeziehung from t_firmenverwaltung order by autoid"))
        ' Both adviser problems are reported while all three companies still count as changed.
        Assert.Contains(f.Messages, Function(m) m.Contains("Betreuer wurde nicht gefunden ZZ") AndAlso m.Contains("Firma hat keinen Betreuer: C") AndAlso m.Contains("3 Firma geändert"))
    End Sub
End Class
