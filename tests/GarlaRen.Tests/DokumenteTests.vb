''' <summary>
''' Checks the document and index jobs: copying file-backed documents into GZip-compressed binaries,
''' turning signature and art image folders into documents, and summing document file sizes. They
''' also cover adding door-sign documents and building the torterio_dox hierarchy from a spreadsheet
''' and staging tables. Each test seeds rows and files, mostly under the fixture's WorkDir, and
''' clicks the job's button. It then compares f.Values rows, whose columns are joined with '|', and
''' f.Messages texts. KunstgueterTests runs three jobs in turn, so each job's output is the next
''' one's input.
''' </summary>
Public Class DokumenteTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    Private Function Content(docid As Object) As String
        ' docid is concatenated into the SQL text and row 0 is taken, so the document must already
        ' have a stored binary.
        Dim data = CType(f.Query("select documentdata from t_doc_bin where docid = " & docid).Rows(0)(0), Byte())
        Using zip As New IO.Compression.GZipStream(New MemoryStream(data), IO.Compression.CompressionMode.Decompress), reader As New StreamReader(zip)
            Return reader.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub DokumenteAreStoredWithTheirFileContents()
        Dim dir = Path.Combine(f.WorkDir, "docs")
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "plan.pdf"), "Plan")
        ' Document 1's file exists and document 2's does not. Document 3 points at the same file
        ' as 1 but has a different categories value. The sequence set to 3 makes the copy document
        ' 4.
        f.Execute(String.Format("
insert into ixdoc (id, rkvid, name, label, path, ext, categories) values (1, '000100-001', 'plan', 'Plan', '{0}', 'pdf', '1350'), (2, '000100', 'fehlt', 'Fehlt', '{0}', 'pdf', '1350'),
  (3, '000100', 'plan', 'Miete', '{0}', 'pdf', 'Mietflmgmt');
select setval('ixdoc_id_seq', 3);
insert into t_doc_ext (docid, categoryid, wid, rkv_id, bezeichnung, az) values (1, 1350, 10, '000100-001', 'Grundriss', 'AZ1'), (2, 1350, 10, '000100', 'Fehlt', ''), (3, 1350, 10, '000100', 'Miete', '');", dir))
        f.Click("cmdDocs")
        ' Only document 1 is copied, keeping its rkv_id, name, category, wid and AZ, and document
        ' 2 is reported as missing.
        Assert.Equal({"4|000100-001|Grundriss|1350|10|AZ1"}, f.Values("select docid, rkv_id, bezeichnung, categoryid, wid, az from t_doc_ext where docid > 3"))
        Assert.Equal("Plan", Content(4))
        Assert.Contains(f.Messages, Function(m) m.Contains("Bild nicht vorhanden Docid=2"))
    End Sub
End Class

Public Class UnterschriftenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub SignaturesBecomeDocumentsOfTheirPeople()
        Dim dir = Path.Combine(f.WorkDir, "Unterschriften")
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "0000001.png"), "Signatur")
        ' The job reads its folder from this property, and each file is named after the person
        ' number it belongs to.
        TORTERIO.PropertyService.Values("RKVView.AFB.SignatureFolder") = dir
        f.Execute("insert into T_FMS_PERSON (pnr, ident) values ('0000001', 'Bauer Eva')")
        f.Click("cmdDokUnterschriften")
        ' The person number becomes rkv_id, and the person's ident follows "Unterschrift für" in
        ' the name.
        Assert.Equal({"0000001|Unterschrift für Bauer Eva|2070|1|GZip"},
                     f.Values("select e.rkv_id, e.bezeichnung, e.categoryid, e.wid, b.binaryformat from t_doc_ext e join t_doc_bin b on b.docid = e.docid"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Unterschrift für Bauer Eva hinzugefügt (0000001)"))
    End Sub
End Class

Public Class KunstgueterTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    ' The pictures' folder is the one the host example's configuration names; the stored documents then serve the other document jobs.
    <Fact>
    Public Sub ArtImagesReplaceTheEarlierOnes()
        ' Path.Combine puts the configured image path under WorkDir unless that path is rooted.
        Dim dir = Path.Combine(f.WorkDir, TORTERIO.PropertyService.Values("RKVView.Kunstmanagement.ImagePath"))
        f.Execute("insert into ixdoc (id) values (1); select setval('ixdoc_id_seq', 1); insert into t_doc_ext (docid, categoryid, wid, rkv_id) values (1, 2075, 1, 'alt'); insert into t_doc_bin (docid) values (1);")
        ' The folder does not exist yet, so this click must keep the earlier art document.
        f.Click("cmdKunstgueterImport")
        Assert.Equal({"alt"}, f.Values("select rkv_id from t_doc_ext where categoryid = 2075"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "K-17.jpg"), "Bild")
        ' With one picture present, the earlier document and its ixdoc row are removed and K-17 is
        ' added under its file name, leaving one stored binary.
        f.Click("cmdKunstgueterImport")
        Assert.Equal({"K-17|Inventarnummer: K-17"}, f.Values("select rkv_id, bezeichnung from t_doc_ext where categoryid = 2075"))
        Assert.Empty(f.Values("select 1 from ixdoc where id = 1"))
        Assert.Single(f.Values("select 1 from t_doc_bin"))
        ' The copy and size jobs then both report K-17.jpg as not found through its stored path,
        ' so the size total is 0 MB.
        f.Click("cmdDocs")
        f.Click("cmdDokGroesse")
        Assert.Contains(f.Messages, Function(m) m.Contains("Bild nicht vorhanden Docid=2 Pfad:K-17.jpg"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Dateigröße gesammt: 0 MB"))
    End Sub
End Class

Public Class DokumentGroesseTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub GroesseSumsTheFilesOfAllDocuments()
        ' New Byte(1499999) has 1,500,000 elements, and with b's 500,000 the total is 2,000,000
        ' bytes, shown as 2 MB while a alone shows as 1,5 MB. So sizes are counted in millions of
        ' bytes with a comma as the decimal separator. c has no file and is not listed.
        File.WriteAllBytes(Path.Combine(f.WorkDir, "a.pdf"), New Byte(1499999) {})
        File.WriteAllBytes(Path.Combine(f.WorkDir, "b.pdf"), New Byte(499999) {})
        f.Execute(String.Format("insert into ixdoc (id, path, label, ext) values (1, '{0}', 'a', 'pdf'), (2, '{0}', 'b', 'pdf'), (3, '{0}', 'c', 'pdf');
insert into t_doc_ext (docid) values (1), (2), (3);", f.WorkDir))
        f.Click("cmdDokGroesse")
        Assert.Contains(f.Messages, Function(m) m.Contains("a.pdf (1,5 MB)") AndAlso m.Contains("Dateigröße gesammt: 2 MB") AndAlso Not m.Contains("c.pdf"))
    End Sub
End Class

Public Class TuerschilderTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub DoorSignDocumentsAreAddedOnce()
        ' Points -01 and -02 are live with gewerk_id 216, -03 has ended, and -04 has another
        ' gewerk_id. -02 already has its door-sign document, keyed as the point id plus _216.
        f.Execute("insert into t_items_point (rkv_id, gewerk_id, end_date) values ('000100-001-01', 216, null), ('000100-001-02', 216, null), ('000100-001-03', 216, now()), ('000100-001-04', 100, null);
insert into ixdoc (rkvid, words) values ('000100-001-02_216', 'Tuerschilder');")
        f.Click("Button38")
        Assert.Equal({"000100-001-01_216|Beschilderung|Türschilder Dokumente|2080|10|Beschilderung autom.Import;"},
                     f.Values("select i.rkvid, i.name, i.categories, e.categoryid, e.wid, e.schlagwoerter from ixdoc i join t_doc_ext e on e.docid = i.id"))
        ' Only -01 is added, so the count is 1.
        Assert.Contains(f.Messages, Function(m) m.Contains("Anzahl:1"))
    End Sub
End Class

Public Class AnlagenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub AnlagenFollowTheImportedListAsATree()
        Workbooks.Write("D:\Firma\JALTAZA\LiegListe\ListeSolvalix.xlsx", ("Liste", {
            New Object() {"Gebäude", "Ort", "Gesteinh", "Text Gesteinhxxx", "OrgID", "OrgText", "OE"},
            New Object() {"G1", "Linz", "E1", "Einheit 1", "O1", "Org 1", "OE1"},
            New Object() {"G1", "Linz", "E1", "Einheit 1", "O2", "Org 2", "OE1"}}))
        f.Click("cmdLiegSolvalix")
        ' This stale element under chuid 510 must be gone after the import.
        f.Execute("insert into torterio_dox.PIDX (hid, intend, chuid) values ('alt', 1, 510)")
        f.Click("cmdImportAnlagen")
        ' Building G1 is level 1 and is named after its place, unit E1 is level 2, and each org is
        ' level 3. Their hids join SOLVALIX and the codes with '-'. The building and the unit take
        ' the first row's org, O1.
        Assert.Equal({"SOLVALIX-G1|Linz|1", "SOLVALIX-G1-E1|Einheit 1|2", "SOLVALIX-G1-E1-O1|Org 1|3", "SOLVALIX-G1-E1-O2|Org 2|3"},
                     f.Values("select hid, name, intend from torterio_dox.PIDX order by hid"))
        Assert.Equal({"SOLVALIX-G1|O1", "SOLVALIX-G1-E1|O1", "SOLVALIX-G1-E1-O1|O1", "SOLVALIX-G1-E1-O2|O2"},
                     f.Values("select a.hid, a.orgid from torterio_dox.OT_ANLAGEN_LIEGENSCHAFTEN a order by a.hid"))
    End Sub
End Class

Public Class DoxElementeTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub DoxIndexHasTypesPropertiesAndObjects()
        f.Execute("insert into T_LIEGENSCHAFT (liegid, objekttyp, wirtschaftskoerper) values ('000100', 'Amt', 'Rathaus'), ('000200', 'Amt', 'Stadthaus'), ('000300', 'Schule', 'VS Nord'), ('000400', null, 'Lager');
insert into T_OBJEKT (liegid, objid, bez) values ('000100', '001', 'Haupthaus'), ('000100', '002', 'Garage');")
        f.Click("cmdImportDoxElemente")
        ' The types are numbered in the order the database lists them, the one without a type among them.
        Dim type = f.Query("select name, hid from torterio_dox.PIDX where intend = 0").Rows.Cast(Of DataRow)().ToDictionary(Function(r) r(0).ToString(), Function(r) r(1).ToString())
        ' There are three types: Amt, Schule, and the empty one for the property without an
        ' objekttyp.
        Assert.Equal({"001", "002", "003"}, type.Values.OrderBy(Function(h) h))
        Dim amt = type("Amt"), schule = type("Schule")
        ' Only properties with a type get a node, so 000400 appears just through its type. The
        ' expected list is sorted ordinally by hid to line up with the query's order.
        Assert.Equal({amt & "|Amt|0|", amt & "-000100|Rathaus|1|000100", amt & "-000100-001|Haupthaus|2|000100-001", amt & "-000100-002|Garage|2|000100-002",
                      amt & "-000200|Stadthaus|1|000200", schule & "|Schule|0|", schule & "-000300|VS Nord|1|000300", type("") & "||0|"}.OrderBy(Function(s) s.Split("|"c)(0), StringComparer.Ordinal),
                     f.Values("select hid, name, intend, rkv_id from torterio_dox.PIDX order by hid"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("import durch"))
    End Sub
End Class

Public Class RalnofenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub RalnofenChecksBecomeDoxElements()
        f.Execute("insert into torterio_dox.PIDX (uid, hid, chuid) values ('u1', 'alt', 509); insert into torterio_dox.OT_WI_COMMON (uid, hid) values ('u1', 'alt');
insert into RALNOFEN_Prüfungsliste (art, obj_num, bab_num, prüfer) values ('Feuerlöscher', 'FL-1', 'B1', 'Maier'), ('Brandschutztür', 'T-7', 'B2', 'Huber');
insert into RALNOFEN_Prüfungsliste (art, obj_num) select 'Melder', 'M-' || g from generate_series(1, 97) g;")
        f.Click("Button33")
        Assert.Equal({"01-000001-001-ET-BR-T21_01-11_01-013_03|FL-1|7", "01-000001-001-ET-BR-T21_01-11_01-013_04|T-7|7"}, f.Values("select hid, name, intend from torterio_dox.PIDX where name in ('FL-1', 'T-7') order by hid"))
        ' The 2 named checks plus 97 generated ones give 99 rows, each with its own hid, so the
        ' stale chuid 509 element is gone.
        Assert.Equal({"99|99"}, f.Values("select count(*), count(distinct hid) from torterio_dox.PIDX"))
        ' Suffixes count from 03 in insertion order: FL-1 is first with 03, so M-97, the 99th row,
        ' gets 99 + 2 = 101.
        Assert.Equal({"01-000001-001-ET-BR-T21_01-11_01-013_101"}, f.Values("select hid from torterio_dox.PIDX where name = 'M-97'"))
        Assert.Equal({"Feuerlöscher", "Brandschutztür"}, f.Values("select w.typenbezeichnung from torterio_dox.OT_WI_COMMON w join torterio_dox.PIDX p on p.uid = w.uid where p.name in ('FL-1', 'T-7') order by p.hid"))
        ' The lowest hid is FL-1's, and its comment carries that check's prüfer value.
        Assert.Contains("Prüfer=Maier", f.Values("select comment from torterio_dox.PIDX order by hid")(0))
    End Sub
End Class

Public Class ZalrotixTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub InventoryBecomesDoxElementsAssignedToObjects()
        f.Execute("insert into _zalrotix_inventar_alle (inventarnummer, anlage, anlagenbezeichnung, aktuellerpreis, aktdat, liegid) values ('4711', '123', 'Beamer', 900, '2016-05-01', '000100');")
        f.Click("Button34")
        ' Anlage 123 is padded to six digits, the hid is INV- plus the inventory number, and the
        ' element is assigned to the property's object 001.
        Assert.Equal({"INV-4711|000123|4711|Beamer|900"}, f.Values("select hid, anlagennummer, inventarnummer, bezeichnung, anschaffungspreis from torterio_dox.OT_INVENTAR"))
        Assert.Equal({"INV-4711|Beamer|1"}, f.Values("select hid, name, intend from torterio_dox.PIDX"))
        Assert.Equal({"INV-4711|000100-001"}, f.Values("select id1, id2 from torterio_dox.PIDX_ASSIGNS"))
    End Sub
End Class
