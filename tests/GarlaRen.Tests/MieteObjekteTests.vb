''' <summary>
''' Checks the imports for rental areas, object responsibles, room usage, staff occupancy and free
''' desks. Each test seeds its own tables, writes the workbook the button reads where one is needed,
''' clicks the button and compares pipe-joined query rows, progress text or messages. The expected
''' rows show how identifiers are formed: property and object numbers from the sheet are padded and
''' joined into rkv ids such as 000120-002. Category, usage and unit texts are mapped onto fixed ids
''' and person numbers.
''' </summary>
Public Class MieterZuwTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub TenantPricesGetTheAreaTheirPriceIsAssignedTo()
        ' Type 1 rows tie a price to a tenant through id1; type 2 rows tie it to an area through
        ' id1.
        f.Execute("
insert into T_MIET_MIETER (mieter_id, name) values (1, 'Eins'), (2, 'Keins'), (3, 'Mehr');
insert into t_miet_preise (preis_id, name) values (10, 'P10'), (20, 'P20'), (30, 'P30'), (40, 'P40');
insert into T_MIET_PREIS_ZUW (typ, preis_id, id1, areal_id) values (1, 10, 1, null), (2, 10, 100, null), (1, 20, 2, null), (1, 30, 3, null), (2, 30, 300, null), (2, 30, 301, null),
  (1, 40, 4, null), (2, 40, 400, null);")
        f.Click("cmdMieter")
        ' Each tenant price takes the area of the single type-2 row of the same price: 10 gets 100
        ' and 40 gets 400, although tenant 4 has no tenant row. Price 20 has no such row and price
        ' 30 has two (300, 301), so both keep a null area and are reported by tenant name.
        Assert.Equal({"1|10|1|100", "1|20|2|", "1|30|3|", "1|40|4|400"}, f.Values("select typ, preis_id, id1, areal_id from T_MIET_PREIS_ZUW where typ = 1 order by preis_id"))
        Assert.Contains("Mietername: Keins zu dem preis gibt es kein areal", f.ProgressText)
        Assert.Contains("Mietername: Mehr mehrfache zuweisungen kein update möglich", f.ProgressText)
    End Sub
End Class

Public Class MieterMagSalzburgTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub MieterImportCreatesAreasTenantsAndAssignments()
        ' Rows are read by column. Column 2 opens a property (text 120 or the number 121), column
        ' 3 an object (Objekt 2 gives 002), and a row with columns 6 to 9 filled creates an area
        ' with name, description, remark and tenant under the current property and object.
        Workbooks.Write("D:\Firma\Mag Meldatia\Mietflächenmanagement\Liegenschaften-Liste-SIG-Mieter-import.xls", ("Tabelle1", {
            Row(9, (1, "Kopf"), (9, "Mieter")), Row(9, (2, "120")), Row(9, (3, "Objekt 2")), Row(9, (6, "Laden"), (7, "EG"), (8, "Ecke"), (9, "Bäcker")),
            Row(9, (6, "Büro"), (7, "1. OG"), (9, "Anwalt")), Row(9, (2, 121)), Row(9, (3, "Objekt 1")), Row(9, (6, "Kiosk"), (7, "EG"), (9, "Trafik"))}))
        f.Click("cmdImportMieterMagSalzburg")
        ' The Büro row has no remark, so that field reads back empty.
        Assert.Equal({"000120-002|Laden|EG|Ecke|Bäcker", "000120-002|Büro|1. OG||Anwalt", "000121-001|Kiosk|EG||Trafik"},
                     f.Values("select a.rkv_id, a.name, a.""desc"", a.bemerkung, m.name from t_miet_areal a join T_MIET_MIETER_ZUW z on z.areal_id = a.areal_id join t_miet_mieter m on m.mieter_id = z.mieter_id order by a.areal_id"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Import erfolgreich"))
    End Sub
End Class

Public Class ObjektverantwortlicheTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub ObjectsOfTheListedPropertiesGetTheFiveCategories()
        ' Only objects of 001201 and 000801 are expected to get entries, not 009999. 001201-001
        ' already has one category with person 123.
        f.Execute("insert into T_OBJEKT (liegid, objid) values ('001201', '001'), ('000801', '002'), ('009999', '001');
insert into T_OBJEKT_VERANTWORTLICHE (rkvid, kategorie, pnr) values ('001201-001', 'GE-Hülle', '123');")
        f.Click("cmdObjektverantwortliche")
        ' There are five rows per object, not six, and the earlier person number is gone, so the
        ' existing entry does not survive unchanged.
        Assert.Equal({"000801-002|5", "001201-001|5"}, f.Values("select rkvid, count(*) from T_OBJEKT_VERANTWORTLICHE group by rkvid order by rkvid"))
        Assert.Equal({""}, f.Values("select pnr from T_OBJEKT_VERANTWORTLICHE where rkvid = '001201-001' and kategorie = 'GE-Hülle'"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Anlegen erfolgreich"))
    End Sub
End Class

Public Class BrunnenObjekteTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub WellObjectsGetTheirResponsibleUnits()
        ' Object codes 0120-1 and 0140-12 become 000120/001 and 000140/012.
        f.Execute("insert into T_OBJEKT (liegid, objid) values ('000120', '001'), ('000130', '002'), ('000140', '012')")
        ' Column 3 names the technical caretaker and columns 4 to 9 hold unit texts. Each filled
        ' unit cell becomes one category row, and a row with only a caretaker gets none.
        Workbooks.Write("C:\Temp\Import\OB-Liste-Brunnen-Import.xls", ("Tabelle1", {Row(9, (1, "Objekt"), (9, "Umwälz")),
            Row(9, (1, "0120-1"), (3, "Mustermann"), (4, "MA 6/04 (ö.Beleuchtung)"), (5, "MA 6/02 (Kanalamt)"), (8, "MA 7/02 (Wihof)")),
            Row(9, (1, "0130-2"), (3, "Andere"), (6, "MA7/04"), (7, "Privatvergabe"), (9, "MA 6/04 (Str+BA)")), Row(9, (1, "0140-12"), (3, "Mustermann"))}))
        f.Click("cmdImportBrunnenObjekt")
        ' A known caretaker is stored as a person number followed by a semicolon; the other name
        ' in the 0130 row leaves the field empty.
        Assert.Equal({"000120|001|0014095;", "000130|002|", "000140|012|0014095;"}, f.Values("select liegid, objid, betr_haustech from t_objekt order by liegid"))
        Assert.Equal({"000120-001|T-Anstrahlkontrolle|9996745;", "000120-001|T-Einhausung|9996748;", "000120-001|T-Trinkwasserkontrolle|9996749;",
                      "000130-002|T-Reinigung|9996747;", "000130-002|T-Reinigung-Wasser|9996751;", "000130-002|T-Umwälzkontrolle|9996750;"},
                     f.Values("select rkvid, kategorie, pnr from T_OBJEKT_VERANTWORTLICHE order by rkvid, kategorie"))
    End Sub
End Class

Public Class ObjektverantwortlicheKopierenTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    ' Button43 runs the book import and then copies the template object's managers; here the book file is missing.
    <Fact>
    Public Sub TheTemplateObjectsCategoriesAreCopiedToEveryObject()
        ' P00005-001 is the template with two categories, and 000100-001 already has its own
        ' Reinigung entry.
        f.Execute("insert into T_OBJEKT (liegid, objid) values ('P00005', '001'), ('000100', '001'), ('000200', '003');
insert into T_OBJEKT_VERANTWORTLICHE (rkvid, kategorie, beschreibung) values ('P00005-001', 'Hausmeister', 'HM'), ('P00005-001', 'Reinigung', 'R'), ('000100-001', 'Reinigung', 'eigen');")
        f.Click("Button43")
        ' Missing categories are copied from the template with its description and cruid 7777. The
        ' existing Reinigung of 000100-001 keeps its own text and no cruid, and the template rows
        ' stay unchanged.
        Assert.Equal({"000100-001|Hausmeister|HM|7777", "000100-001|Reinigung|eigen|", "000200-003|Hausmeister|HM|7777", "000200-003|Reinigung|R|7777",
                      "P00005-001|Hausmeister|HM|", "P00005-001|Reinigung|R|"}, f.Values("select rkvid, kategorie, beschreibung, cruid from T_OBJEKT_VERANTWORTLICHE order by rkvid, kategorie"))
    End Sub
End Class

Public Class FlaechenZuweisungTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub RoomsWithoutAreaUseGetItFromTheirUsage()
        ' Usages 31 and 99 share a text but differ in norm; the expected rows use 31, the norm-6
        ' entry.
        f.Execute("
insert into t_flnutz (flnutz_id, flnutz_text, flnorm_id) values (31, 'Büroräume', 6), (32, 'Sanitärräume', 6), (99, 'Büroräume', 7);
insert into qrr_raum (rkv_id, nutzung) values ('000002-001-001', 'LEITER'), ('000002-001-002', 'WC/WR'), ('000002-001-003', 'LEITER'), ('000003-001-001', 'LEITER'), ('000002-001-004', 'GANG');
insert into t_fm_belegflaeche (rkv_id, beleg_id) values ('000002-001-003', 1);")
        f.Click("cmdSparkasseUdateFlaeche")
        ' Rooms without an area entry get one: LEITER becomes 31, WC/WR becomes 32 and GANG 0,
        ' each with vers_id 10 and gewerk_id 49. 000002-001-003 keeps its existing entry, and room
        ' 000003-001-001 gets none.
        Assert.Equal({"000002-001-001|31|10|49", "000002-001-002|32|10|49", "000002-001-003|1||", "000002-001-004|0|10|49"}, f.Values("select rkv_id, beleg_id, vers_id, gewerk_id from t_fm_belegflaeche order by rkv_id"))
        Assert.Contains("Eintrag für rkv_id: 000002-001-002 mit der BelegID: 32 hinzugefügt", f.ProgressText)
    End Sub
End Class

Public Class BelegungObsariaTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub ObsariaStaffReplacesTheEarlierImport()
        ' 0000009 has person type 45 and is expected to disappear, while 0000008 of type 1 must
        ' stay. The last staging row has no name.
        f.Execute("
insert into T_FMS_PERSON (pnr, perstype) values ('0000009', 45), ('0000008', 1);
insert into T_FM_BELEGPERS (pnr) values ('x');
insert into _DetailOBSARIA (mitarbeiter, pnr, kostenstelle, eintrittsdatum, geschlecht, mentor) values
  ('Bauer Eva', '12', 'K1', '2016-03-01', 'weiblich', 'Huber'), ('Huber Max Peter', '13', 'K2', null, '', ''), ('Solo', '14', 'K3', null, '', ''), (null, '15', 'K4', null, '', '');")
        f.Click("Button26")
        ' While a nameless row is present, the person table stays unchanged.
        Assert.Equal({"0000008", "0000009"}, f.Values("select pnr from T_FMS_PERSON order by pnr"))
        ' Removing that row lets the second run go through.
        f.Execute("delete from _DetailOBSARIA where mitarbeiter is null")
        f.Click("Button26")
        ' Numbers are padded to seven digits, the first name word becomes the surname and the
        ' second the first name, weiblich becomes W and the date is written day.month.year. The
        ' one-word row 14 is not expected, and 0000009 is gone.
        Assert.Equal({"0000008|1||||", "0000012|45|Bauer|Eva|01.03.2016|W", "0000013|45|Huber|Max||"}, f.Values("select pnr, perstype, fnam, vnam, eindat, geschl from T_FMS_PERSON order by pnr"))
        Assert.Equal({"0000012|Huber", "0000013|"}, f.Values("select pnr, mentor from T_FMS_PERSON_EXTENDED order by pnr"))
        ' The occupancy table ends up empty.
        Assert.Empty(f.Values("select 1 from T_FM_BELEGPERS"))
        ' The three-word name keeps only its second word as first name and is reported by number.
        Assert.Contains(f.Messages, Function(m) m.Contains("Mehrteiliger Name PNR:0000013"))
    End Sub
End Class

Public Class FreieArbeitsplaetzeTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub FreeDesksAreAddedForKnownRoomsAndDepartments()
        f.Execute("
insert into qrr_raum (rkv_id, tuersnr) values ('000100-001-01', 'A 1'), ('000100-001-02', 'A2');
insert into qrr_arbeitsplatz (rkv_id, zu_raum_id, nummer) values ('000100-001-01-001', '000100-001-01', 1), ('000100-001-01-002', '000100-001-01', 2), ('000100-001-02-003', '000100-001-02', 3);
insert into T_FM_BELEGPERS (abt_id, desk, pnr) values (5, 2, '0000001');
insert into T_FM_BELEGPERS_AP (tuersnr, raumnummer, versionid) values ('A1', '101', 4);
insert into t_fm_abteilung (id, rkv_id) values (5, '000100-001');")
        f.Click("Button28")
        ' Room A 1 is expected to match the desk entry A1. Of its desks 1 and 2, desk 2 is taken
        ' by 0000001, so one row is added for desk 1 with placeholder pnr 0000000, room 101,
        ' version 4, the department's rkv id and its length 10. Room A2 has no desk entry and gets
        ' nothing.
        Assert.Equal({"4|5|0000000|Neuer Arbeitsplatz|1|101|1|000100-001|10"},
                     f.Values("select version_id, abt_id, pnr, ident, apfrei, raumnr, desk, rkv_id, rkv_len from T_FM_BELEGPERS where pnr = '0000000'"))
    End Sub
End Class
