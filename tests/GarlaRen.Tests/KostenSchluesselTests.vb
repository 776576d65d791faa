''' <summary>
''' Tests for cost-centre, printer, environmental-register and key jobs follow one pattern: each
''' class seeds its own database, clicks a DMMain button, and compares the resulting rows through
''' f.Values. Several of them also read the FInfoLog window the job leaves open, taking the last one
''' opened.
''' </summary>
Public Class KostenstellenLeobenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    ' The job reads the mapping rows 2 to 87 and 2 to 17 of "ansatz" and every row after the first of "Alle".
    <Fact>
    Public Sub CostCentresAreBuiltFromBothMappings()
        f.Execute("insert into t_kosten (id) values ('alt')")
        ' In row i, column 1 holds the code i and column 2 "Bereich i"; only rows up to 17 carry a
        ' position in columns 5 and 6. Code 99 from "Alle" has no row here, so it yields no cost
        ' centre.
        Dim ansatz = Enumerable.Range(1, 87).Select(Function(i) If(i = 1, Row(6, (1, "Ansatz"), (6, "Text")),
                                                                  Row(6, (1, CStr(i)), (2, "Bereich " & i), (5, If(i <= 17, CObj("P" & i), Nothing)), (6, If(i <= 17, CObj("Posten " & i), Nothing))))).ToArray()
        Dim alle = {Row(3, (1, "Nr")), Row(3, (1, 2), (2, "5"), (3, "P2")), Row(3, (1, 3), (2, "99"), (3, "P2")), Row(3, (1, 4), (2, "6"), (3, "P17"))}
        Workbooks.Write("D:\Firma\Lormetia\Kostenstellen.xlsx", ("Alle", alle), ("ansatz", ansatz))
        f.Click("Button5")
        ' Each name joins the Bereich of the code and the text of the position. The expected ids
        ' pad with zeros between code and position to five characters: "5"+"P2" gives "500P2" and
        ' "6"+"P17" gives "60P17". 'alt' is gone.
        Assert.Equal({"500P2|Lormetia|Bereich 5;Posten 2|Bereich 5|1900-01-01", "60P17|Lormetia|Bereich 6;Posten 17|Bereich 6|1900-01-01"},
                     f.Values("select id, ogroup, name, bereich, to_char(gültigab, 'YYYY-MM-DD') from t_kosten order by name"))
        Dim log = Application.OpenForms.OfType(Of GarlaRen.FInfoLog)().Last()
        ' The log pads the code to four digits.
        Assert.Equal("0005;P2;Bereich 5;Posten 2" & vbCrLf & "0006;P17;Bereich 6;Posten 17" & vbCrLf, log.TextBox1.Text)
    End Sub
End Class

Public Class DruckerKostenstellenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub PrintersGetTheLargestCostCentreOfTheirRoom()
        f.Execute("
insert into torterio_dox.PIDX_ASSIGNS (id1, id2) values ('Komponenten-1-A', 'R1'), ('Komponenten-2-B', 'R2'), ('Komponenten-3-C', 'R3'), ('Andere-1', 'R1');
insert into T_FM_BELEGKOSTEN (rkv_id, kosten_id, prozent) values ('R1', 'K10', 30), ('R1', 'K20', 70), ('R2', 'K30', 100);
insert into torterio_dox.OT_IT_KOMPONENTE (hid, kom_kostenstelle) values ('Komponenten-1-A', null), ('Komponenten-2-B', 'fest'), ('Komponenten-3-C', null);")
        f.Click("Button6")
        ' R1's 30/70 split gives K20. Komponenten-2-B keeps its 'fest', and R3 has no cost rows,
        ' so Komponenten-3-C stays empty. Andere-1 is not counted among the 3 components.
        Assert.Equal({"Komponenten-1-A|K20", "Komponenten-2-B|fest", "Komponenten-3-C|"}, f.Values("select hid, kom_kostenstelle from torterio_dox.OT_IT_KOMPONENTE order by hid"))
        Dim log = Application.OpenForms.OfType(Of GarlaRen.FInfoLog)().Last().TextBox1.Text
        Assert.Contains("Anzahl der Komponenten 3", log)
        Assert.Contains("zum Raum R1 gibt es mehrere Kostenstellen (2)", log)
        Assert.Contains("zum Raum R3 gibt es keine kostenstellenzuweisung", log)
    End Sub
End Class

Public Class UmweltTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub VirtualPeopleAreRemovedFromTheLawRegister()
        f.Execute("insert into T_FMS_PERSON (pnr, perstype) values ('9000001', 11500), ('0000002', 1);
insert into t_umw_items (catalogidref, berid, verantwortung, bearbeiter) values ('1593', 230, '9000001;0000002;', '9000001;'), ('1600', 230, '9000001;', '9000001;'),
  ('1593', 230, '19000001;9000001;', '');")
        f.Click("Button31")
        ' 9000001 (perstype 11500) is removed from the 1593 items, entry by entry, so "19000001;"
        ' stays. Item 1600 is untouched.
        Assert.Equal({"1593|0000002;|", "1593|19000001;|", "1600|9000001;|9000001;"}, f.Values("select catalogidref, verantwortung, bearbeiter from t_umw_items order by catalogidref, verantwortung"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("durch"))
    End Sub
End Class

Public Class SchluesselpersonenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub IssuedKeysOfTheLargeSystemAreAssignedToTheirHolders()
        f.Execute("
insert into T_FMS_PERSON (pnr, vnam) values ('0000001', 'Eva'), ('0000002', 'Max');
insert into IKG_TabSchl (idschl, schlnr, anlid) values (1, 'S-1', 22), (2, 'S-2', 22), (3, 'S-3', 5);
insert into IKG_TabSchlei (idschlei, schlid) values (10, 1), (20, 2), (30, 3);
insert into ikg_tabeinaus (schleiid, ausname, aus, ausdat) values (10, 'Max', true, '2015-01-01'), (10, 'Eva', true, '2017-05-01'), (20, 'Max', false, '2016-01-01'), (30, 'Eva', true, '2016-01-01');")
        f.Click("Button45")
        ' Only S-1 is assigned: its latest issue goes to Eva, found through vnam. S-2 was never
        ' issued, and S-3 belongs to system 5.
        Assert.Equal({"S-1|0000001|2017-05-01|2"}, f.Values("select schluessel_nr, personal_id, to_char(datum, 'YYYY-MM-DD'), anlagen_id from T_SCHLM_ZUWEISUNG_PERSONAL"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Personen angelegt"))
    End Sub
End Class

Public Class SchluesselKleineAnlagenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub KeysOfTheSmallSystemsAndTheirHoldersAreTakenOver()
        f.Execute("
insert into T_FMS_PERSON (pnr, vnam) values ('0000001', 'Eva');
insert into IKG_TabAnlage values (5, 'Firma'), (22, 'Gross');
insert into IKG_TabSchl (idschl, schlnr, schlfunk, schlbem, anlid) values (1, 'K-1', 'Haupteingang', '', 5), (2, 'K-2', '', 'Keller', 5), (3, 'G-1', 'Gross', '', 22);
insert into IKG_TabSchlei (idschlei, schlid, schleinr) values (10, 1, 3), (11, 1, 1), (30, 3, 1);
insert into ikg_tabeinaus (schleiid, ausname, aus, ausdat) values (10, 'Eva', true, '2016-02-01'), (11, 'Eva', false, '2016-02-01'), (30, 'Eva', true, '2016-02-01');")
        f.Click("Button46")
        ' G-1 of system 22 is left out. schl_name falls back to schlbem when schlfunk is empty.
        ' K-1's count of 3 is its highest schleinr, and K-2, with no instances, gets 1.
        Assert.Equal({"K-1|Haupteingang|5|3", "K-2|Keller|5|1"}, f.Values("select schluessel_nr, schl_name, anlagen_id, schl_anzahl from t_schlm_schluessel order by schluessel_nr"))
        ' Only instance 10 is issued in a small system.
        Assert.Equal({"K-1|0000001|5"}, f.Values("select schluessel_nr, personal_id, anlagen_id from T_SCHLM_ZUWEISUNG_PERSONAL"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("kleine Anlagen angelegt"))
    End Sub
End Class
