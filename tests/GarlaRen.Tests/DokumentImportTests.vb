''' <summary>
''' Covers the contract imports: a spreadsheet contract list with its documents, a dry run over the
''' same list, keyword updates, and conversions of two staging tables into contracts.
''' DraralioImportFixture extends Fixture with the properties, company, existing document, files and
''' workbook that the list needs. EnterImportFile must be called before the list's buttons so the
''' panel reads that workbook and the neu folder. The real import and the dry run each get their own
''' instance of that fixture.
''' </summary>
Public Class DraralioImportFixture
    Inherits Fixture

    ' The contract list the user names in the panel: one contract with an existing document, one whose new document lies
    ' in the import folder, one naming a document that does not exist.
    Public Sub New()
        ' Document 5 already exists under category 2070. Setting the id sequence to 5 makes the
        ' next stored document 6, which the import test reads back.
        Execute("insert into T_LIEGENSCHAFT (liegid) values ('000100'), ('000200');
insert into t_firmenverwaltung (firma) values ('Stadt Linz');
insert into ixdoc (id, rkvid, name, label, path, ext) values (5, '000100-001', 'scan', 'Scan', 'alt', 'pdf');
select setval('ixdoc_id_seq', 5);
insert into t_doc_ext (docid, categoryid, wid, rkv_id) values (5, 2070, 1, '000100-001');")
        File.WriteAllText("vertrag5.pdf", "Inhalt 5")
        ' Per the import test, the contract without a document id or file name ends up with
        ' document 6, which carries its Bezeichnung.
        File.WriteAllText("neu\Lagervertrag.pdf", "Inhalt neu")
        Dim contract = Function(rkvid As String, bez As String, nehmer As String, docid As Object, file As String) As Object()
                           ' Column 3 holds the property ids, 5 the Bezeichnung, 8 the contractor,
                           ' 11 the start as yyyyMMdd text, 16 an existing document id and 25 a
                           ' file name.
                           Return Row(27, (2, "gültig"), (3, rkvid), (5, bez), (6, "Mietvertrag"), (7, "Stadt Linz"), (8, nehmer), (9, "AZ-1"), (10, "20150301"),
                                      (11, "20150401"), (12, "20250331"), (13, "befristet"), (14, "3 Monate"), (16, docid), (25, file), (27, "Bemerkung"))
                       End Function
        ' The first contract names two ids separated by ';': the first becomes its rkvid and the
        ' second lands in t_pm_doc_liegzuw. The third contract names document 99, which does not
        ' exist.
        Workbooks.Write("vertraege.xlsx", ("Tabelle1", {Row(27, (3, "RKVID")), contract("000100-001;000200", "Filialvertrag", "Mieter A", "5", "vertrag5.pdf"),
                                                        contract("000200", "Lagervertrag", "Stadt Linz", Nothing, Nothing), contract("000100", "Ohne", "Mieter A", "99", Nothing)}))
    End Sub

    Public Sub EnterImportFile()
        CType(Plugin.Controls.Find("tbDraralioImport", True).Single(), TextBox).Text = "vertraege.xlsx"
        CType(Plugin.Controls.Find("tbImportPfadDRARALIO", True).Single(), TextBox).Text = "neu"
    End Sub
End Class

Public Class DraralioImportTests
    Implements IClassFixture(Of DraralioImportFixture)
    Private ReadOnly f As DraralioImportFixture

    Public Sub New(fixture As DraralioImportFixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub VertragImportCreatesContractsAndStoresTheirDocuments()
        f.EnterImportFile()
        f.Click("Button35")
        ' The new contractor company is created once, as 2, and used by both contracts that name
        ' it, while the already existing company is 1.
        Assert.Equal({"Vertrag|Filialvertrag|000100-001|2015-04-01|2", "Vertrag|Lagervertrag|000200|2015-04-01|1", "Vertrag|Ohne|000100|2015-04-01|2"},
                     f.Values("select d.typ, d.bezeichnung, d.rkvid, to_char(d.laufzeitvon, 'YYYY-MM-DD'), d.auftragnehmerid from t_pm_doc d order by autoid"))
        Assert.Equal({"Mieter A"}, f.Values("select firma from t_firmenverwaltung where autoid = 2"))
        Assert.Equal({"1|Mietvertrag|AZ-1|1|0"}, f.Values("select vertragsid, vertragsart, az, vertragbefristet, vertraggekuendigt from t_pm_vertrag where vertragsid = 1"))
        Assert.Equal({"1|000200"}, f.Values("select vertragrefid, liegid from t_pm_doc_liegzuw"))
        ' Document 5 moves to category 1360 under the contract's PMDoc key and keeps 2070 in
        ' categoryid_old. Its file content is stored GZip-compressed.
        Assert.Equal({"5|1360|11|PMDoc-1|2070"}, f.Values("select docid, categoryid, wid, rkv_id, categoryid_old from t_doc_ext where docid = 5"))
        Assert.Equal({"RKV|PMDoc-1"}, f.Values("select rkv, rkvid from ixdoc where id = 5"))
        Dim content = f.Query("select documentdata, binaryformat from t_doc_bin where docid = 5").Rows(0)
        Using zip As New IO.Compression.GZipStream(New MemoryStream(CType(content(0), Byte())), IO.Compression.CompressionMode.Decompress), reader As New StreamReader(zip)
            Assert.Equal("Inhalt 5", reader.ReadToEnd())
        End Using
        ' The keywords are the contract kind followed by Erstimport, and datum_beginn keeps column
        ' 11's text.
        Assert.Equal({"PMDoc-2|Lagervertrag|1360|11|Mietvertrag;Erstimport;|20150401"},
                     f.Values("select e.rkv_id, e.bezeichnung, e.categoryid, e.wid, e.schlagwoerter, e.datum_beginn from t_doc_ext e join t_doc_bin b on b.docid = e.docid where e.docid = 6"))
        ' rowidx counts the header as row 1, so the third contract is row 4.
        Assert.Contains(f.Messages, Function(m) m.Contains("DokumentenID ist NICHT vorhanden rowidx:4 Docid=99"))
    End Sub
End Class

Public Class DraralioPruefungTests
    Implements IClassFixture(Of DraralioImportFixture)
    Private ReadOnly f As DraralioImportFixture

    Public Sub New(fixture As DraralioImportFixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub TestdurchlaufReportsWithoutWriting()
        f.EnterImportFile()
        f.Click("Button36")
        Assert.Empty(f.Values("select 1 from t_pm_doc"))
        ' The dry run writes no contract, yet it reports both the missing document and the
        ' document it would add for sheet row 3.
        Assert.Contains(f.Messages, Function(m) m.Contains("DokumentenID ist NICHT vorhanden rowidx:4 Docid=99") AndAlso m.Contains("Dokument in ixdoc und t_doc_ext hinzugefügt idx:3"))
    End Sub
End Class

Public Class SchlagwoerterTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub SchlagwoerterFollowTheContractKind()
        f.Execute("
insert into t_pm_doc (autoid, cruid) values (12, 7777), (13, 1);
insert into t_pm_vertrag (vertragsid, vertragsart) values (12, 'Pacht'), (13, 'Miete');
insert into t_doc_ext (docid, categoryid, wid, rkv_id, schlagwoerter) values (1, 1360, 11, 'PMDoc-12', 'alt'), (2, 1360, 11, 'PMDoc-13', 'alt');")
        f.Click("Button37")
        ' Only document 1 gets the keywords of its contract kind. Document 2's contract has cruid
        ' 1 rather than 7777, so it keeps 'alt'.
        Assert.Equal({"1|Pacht;Erstimport;", "2|alt"}, f.Values("select docid, schlagwoerter from t_doc_ext order by docid"))
    End Sub
End Class

Public Class WohnungszuweisungenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub WohnungszuweisungenReplaceTheAssignmentContracts()
        f.Execute("
insert into t_pm_doc (autoid, rkvid, bezeichnung) values (1, '001063-001', 'alt'), (2, '001063-001', 'bleibt');
insert into t_pm_vertrag (vertragsid, vertragsart) values (1, 'Wohnungszuweisung'), (2, 'Miete');
insert into t_firmenverwaltung (autoid, firma) values (9, 'Land');
select setval('t_firmenverwaltung_autoid_seq', 9);
select setval('t_pm_doc_autoid_seq', 2);
insert into __wohndat (famname, vorname, amtstitel, akad, dienstst, eigentuem, plz, ort, strasse, stock, wgnr, art, kategorie, bezeich, vomdat, bisdat,
  aktenzahl, zimmer1, groesse1, zimmer2, groesse2, gesamt, whgbestand, anmerkung, vormieter) values
  ('Maier', 'Eva', 'OR', 'Dr.', 'Amt 1', 'Land', '4020', 'Linz', 'Gasse 1', '2', '7', 'Whg', 'A', 'Dienstwhg', '20170101', '', 'AZ-7', 'Küche', 12, 'Bad', 0, 60, 'gut', 'keine', 'Huber');")
        f.Click("Button40")
        ' The earlier Wohnungszuweisung contract and its document are replaced while the Miete one
        ' stays. The new document 3 follows the sequence set to 2. Its name joins plz, ort,
        ' strasse, stock, wgnr, art, kategorie and bezeich with '_'. The existing company 9 is the
        ' giver and a new company 10 the taker. The Replace maps the kept row's three empty
        ' columns to an empty date and zero ids, so the row compares equal whether those columns
        ' are null or 0.
        Assert.Equal({"bleibt||0|0", "4020_Linz_Gasse 1_2_7_Whg_A_Dienstwhg|2017-01-01|10|9"},
                     f.Values("select bezeichnung, to_char(laufzeitvon, 'YYYY-MM-DD'), auftragnehmerid, auftraggeberid from t_pm_doc order by autoid").Select(Function(v) v.Replace("|||", "||0|0")))
        Assert.Equal({"Maier Eva, OR Dr., Amt 1"}, f.Values("select firma from t_firmenverwaltung where autoid = 10"))
        Assert.Equal({"2|Miete|", "3|Wohnungszuweisung|AZ-7"}, f.Values("select vertragsid, vertragsart, az from t_pm_vertrag order by vertragsid"))
        Dim text = f.Values("select bemerkung from t_pm_doc where autoid = 3").Single()
        ' A zero area prints as nothing after Fläche:.
        Assert.Contains("Raum 01: Küche ;Fläche:12" & vbCrLf & "Raum 02: Bad ;Fläche:" & vbCrLf & "Gesamtfläche: 60", text)
        Assert.Contains("Name: Huber", text)
    End Sub
End Class

Public Class VeldalixTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub VeldalixImportCreatesContractsForTheListedCompanies()
        f.Execute("
insert into t_pm_doc (cruid, bezeichnung) values (-1, 'alt'), (5, 'bleibt');
insert into t_firmenverwaltung (autoid, firma, uidnummer) values (3, 'Geber GmbH', 'ATU1234567'), (4, 'Nehmer AG', 'ATU7654321');
insert into __VertragVonPlanon (auftraggeber, auftragnehmer, vertragsdatum, ablaufdatum, kuendigungsdatum, vertragstitel, vertragsnummer, full_name,
  rechnungsempfaenger, erstelltvon) values
  ('ATU1234567 Geber', 'ATU7654321 Nehmer', '20180101', '20201231', null, 'Reinigung', 'V-1', 'Maier', 'Abteilung 1', 'Huber'),
  ('ATU0000000 Fremd', null, '20190101', null, '20190630', 'Wartung', 'V-2', 'Gruber', 'Abteilung 2', 'Huber');")
        f.Click("Button41")
        ' The cruid -1 row 'alt' is replaced while the cruid 5 row stays. Companies are found by
        ' the UID number before the first space, and an unknown or missing one gives 0.
        Assert.Equal({"bleibt|5|||", "Reinigung|-1|V-1|3|4", "Wartung|-1|V-2|0|0"}, f.Values("select bezeichnung, cruid, nrextern, auftraggeberid, auftragnehmerid from t_pm_doc order by autoid"))
        ' A contract with a notice date is marked as given notice and keeps that date.
        Assert.Equal({"Abteilung 1|0|", "Abteilung 2|1|2019-06-30"}, f.Values("select leistungsempfaenger, vertraggekuendigt, to_char(gekuendigtam, 'YYYY-MM-DD') from t_pm_vertrag order by id"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Geber nicht vorhanden (ATU0000000)"))
    End Sub
End Class
