''' <summary>
''' Drives the fire-protection screens through the shared Fixture: each test seeds tables with SQL,
''' clicks a named button, then compares grid cells, database rows and the collected message texts
''' with expected values. The first class checks the per-property reconciliation of inspection
''' rounds and the takeover of ticked defects. The second checks that a spreadsheet of objects
''' updates only the t_brandschutz rows it names. xUnit gives each class one Fixture instance, which
''' that class's tests share.
''' </summary>
Public Class BrandschutzTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    ' Two properties with two rounds each, one with a single round; open and fixed defects, one already taken over.
    <Fact>
    Public Sub RundgangAbgleichListsTheDefectsAndTakesOverTheTickedOnes()
        f.Execute("
insert into T_LIEGENSCHAFT (liegid, wirtschaftskoerper) values ('000100', 'Rathaus'), ('000200', 'Schule'), ('000300', 'Bad');
insert into t_brandschutzbuch_rundgang (autoid, rkv_id) values (1, '000100'), (2, '000100'), (3, '000200'), (4, '000200'), (5, '000300');
insert into T_Brandschutzbuch_RundgangMangel (autoid, refidrundgang, behoben) values
  (1, 1, 0), (2, 1, 1), (3, 1, null), (4, 2, 0), (5, 2, 1), (6, 3, 0), (7, 5, 0), (8, 5, 1);
insert into T_Brandschutzbuch_RundgangMangelUebernahme (vonrundgangid, nachrundgangid, mangelid) values (1, 2, 3);")
        f.Click("cmdBrandschutz")
        Dim window = Application.OpenForms.OfType(Of GarlaRen.Brandschutzmanagement)().Single()
        Dim grid = CType(window.Controls.Find("dgDaten", True).Single(), DataGridView)
        ' The grid's blank new-entry row is dropped, leaving one row per property.
        Dim rows = grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
        Dim columns = {"colLiegID", "colVorh", "colBeh", "colOffene", "colLetzer", "colFehlende", "colNachRundgangID"}
        ' Traced for 000100: rounds 1 and 2 hold five defects, two of them fixed, and one is open
        ' in round 2. Defect 3 has been taken over into round 2, open defect 1 is still missing as
        ' "1,", and the target round is 2. 000300 has only one round, so its missing-list is empty
        ' and leaves a double space.
        Assert.Equal({"000100 5 2 1 1 1, 2", "000200 1 0 0 0 6, 4", "000300 2 1 1 0  5"},
                     rows.Select(Function(r) String.Join(" ", columns.Select(Function(c) Convert.ToString(r.Cells(c).Value)))))

        CType(window.Controls.Find("dgDaten", True).Single(), DataGridView).ContextMenuStrip.Items("AlleMarkierenToolStripMenuItem").PerformClick()
        ' With 000200 unticked and 000300 missing nothing, only defect 1 is carried from round 1
        ' to round 2, which gives the second takeover row.
        rows(1).Cells("colCHK").Value = False
        CType(window.Controls.Find("cmdZuweisen", True).Single(), Button).PerformClick()
        Application.DoEvents()
        Dim taken = f.Query("select vonrundgangid, nachrundgangid, mangelid, cruid from T_Brandschutzbuch_RundgangMangelUebernahme order by autoid").Rows
        Assert.Equal(2, taken.Count)
        Assert.Equal({"1", "2", "1", "7777"}, taken(1).ItemArray.Select(Function(v) v.ToString()))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("durch"))

        CType(window.Controls.Find("cmdClose", True).Single(), Button).PerformClick()
        Application.DoEvents()
        Assert.Empty(Application.OpenForms.OfType(Of GarlaRen.Brandschutzmanagement)())
    End Sub
End Class

Public Class BrandschutzImportTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub GebaeudeklasseImportUpdatesTheNamedObjects()
        f.Execute("insert into t_brandschutz (liegid, objekt_id, bs_gebaudeklasse) values ('000100', '001', 'alt'), ('000200', '002', 'alt'), ('000300', '001', 'alt')")
        ' Codes such as 0100-1 resolve to liegid 000100 and objekt_id 001, and an x becomes 4 or 5
        ' in the two flag columns. 000300/001 is not in the sheet and keeps 'alt'.
        Workbooks.Write("C:\Temp\Import-Liste_GKAMSB.xlsx", ("Tabelle1", {
            New Object() {"Objekt", "Name", "Klasse", "Augenmerk", "Sonderbauwerk"},
            New Object() {"0100-1", "Rathaus", "GK3", "x", Nothing},
            New Object() {"0200-2", "Schule", "GK5", Nothing, "x"}}))
        f.Click("Button24")
        Dim rows = f.Query("select liegid, objekt_id, bs_gebaudeklasse, bs_augenmerk, bs_sonderbauwerk from t_brandschutz order by liegid").Rows
        Assert.Equal({"000100", "001", "GK3", "4", ""}, rows(0).ItemArray.Select(Function(v) v.ToString()))
        Assert.Equal({"000200", "002", "GK5", "", "5"}, rows(1).ItemArray.Select(Function(v) v.ToString()))
        Assert.Equal({"000300", "001", "alt", "", ""}, rows(2).ItemArray.Select(Function(v) v.ToString()))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Update erfolgreich"))
    End Sub
End Class
