Public Class MagStPoeltenImportTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub StPoeltenImportReplacesSitesMetersAndConsumption()
        f.Execute("insert into t_em_zaehler (zaehler_nr) values ('alt'); insert into T_EM_VERBRAUCH (jahr) values (2000);")
        Dim meter = Function(ebb As String, sort As String, nr As String, ort As String, zk2011 As Object, spitze2011 As Object)
                        Return Row(18, (1, ebb), (2, sort), (3, 4), (5, nr), (6, ort), (13, zk2011), (14, spitze2011), (15, 200), (16, 20), (17, 300), (18, 30))
                    End Function
        Workbooks.Write("C:\Temp\Zaehlerstand.xls", ("Tabelle1", {Row(18, (1, "EBB"), (18, "Spitze 2013")), meter("V1", "S1", "Z-1", " Schule", 100, 10),
                                                                  meter("V1", "S1", "Z-2", "Turnhalle", Nothing, Nothing), meter("V2", "S2", "Z-1", "Hort", 5, 1), Row(18, (1, "Ende"))}))
        f.Click("cmdImportMagStPoelten")
        Assert.Equal({"Gebiet 4|Gebiet 4"}, f.Values("select typbezeichnung, typgruppe from t_em_ebbtyp"))
        Assert.Equal({"S1|000001", "S2|000001"}, f.Values("select bezeichnung, liegid from t_em_ebb order by ebb_id"))
        Assert.Equal({"Z-1|Schule|V1|J|201312310000", "Z-2|Turnhalle|V1|J|201312310000", "Z-1|Hort|V2|J|201312310000"},
                     f.Values("select zaehler_nr, zaehler_name, vertrags_id, zaehl_me_ja, datum_lverbrauch from t_em_zaehler order by zaehler_id"))
        Assert.Equal(9, f.Values("select 1 from T_EM_VERBRAUCH").Length)
        Assert.Equal({"2011|10|100", "2012|20|200", "2013|30|300"}, f.Values("select v.jahr, v.gmko, v.gmeh from T_EM_VERBRAUCH v join t_em_zaehler z on z.zaehler_id = v.zaehler_id where z.zaehler_name = 'Schule' order by jahr"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Zählernummer(Z-1) bereits vorhanden || Standort: Hort"))
    End Sub
End Class

Public Class MagStPoeltenRseTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub RundsteuergeraeteAreSetOnUniqueOpenMeters()
        f.Execute("insert into t_em_zaehler (zaehler_nr, datum_ende) values ('Schule', null), ('Hort', null), ('Hort', null), ('Bad', '201201010000');")
        Dim device = Function(name As String, rse As Object) Row(11, (7, name), (11, rse))
        Workbooks.Write("C:\Temp\Zaehlerstand.xls", ("Haupt", {Row(11, (1, "Kopf")), device("Schule", "RSE-1"), device("Hort", "RSE-2"), device("Bad", "RSE-3"),
                                                               device("Schule", Nothing), device("Schule", "RSE-9")}))
        f.Click("cmdEnergiePoelten")
        Assert.Equal({"Schule|RSE-1", "Hort|", "Hort|", "Bad|"}, f.Values("select zaehler_nr, rse from t_em_zaehler order by zaehler_id"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Zählername gibt es öfters (Hort)"))
    End Sub
End Class

Public Class ZaehlerBeginndatumTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub MetersWithoutBeginGetTheirFirstConsumptionDate()
        f.Execute("insert into t_em_zaehler (zaehler_id, zaehler_name, ebb_id, datum_beginn) values (1, 'A', 7, null), (2, 'B', 7, ''), (3, 'C', 7, '201001010000');
insert into T_EM_VERBRAUCH (zaehler_id, zeit_von) values (1, '201503010000'), (1, '201401010000'), (3, '200001010000');")
        f.Click("Button21")
        Assert.Equal({"1|201401010000|1", "2||", "3|201001010000|"}, f.Values("select zaehler_id, datum_beginn, autodatumbeginn from t_em_zaehler order by zaehler_id"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Zaehlername:B // Zählerid:2) gibt es keinen Verbrauch"))
    End Sub
End Class

Public Class HgtTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub HgtStationsAreAddedPerSiteAddress()
        f.Execute("
insert into t_em_ebb (ebb_id, adrhg, adrhg_original, hgt_station) values (1, 'x', 'Linz', '11010'), (2, 'x', 'Linz', '11010'), (3, 'x', 'Wels', '11020');
insert into T_EM_HGT (adrhg, seehöhe, ort, jahr, hgt, summe, automanlage) values ('Linz', '266', 'Linz', 2016, 3000, 3000, null), ('Linz', '266', 'Linz', 2017, 3100, 3100, null),
  ('Wels-11020', '317', 'Wels', 2017, 3300, 3300, null), ('Alt-1', '1', 'Alt', 2017, 1, 1, 1);")
        f.Click("Button39")
        Assert.Equal({"1|Linz-11010", "2|Linz-11010", "3|Wels-11020"}, f.Values("select ebb_id, adrhg from t_em_ebb order by ebb_id"))
        Assert.Equal({"Linz|2016|", "Linz|2017|", "Linz-11010|2016|1", "Linz-11010|2017|1", "Wels-11020|2017|"},
                     f.Values("select adrhg, jahr, automanlage from T_EM_HGT order by adrhg, jahr"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Adresse-Station nicht vorhanden Linz-11010"))
    End Sub
End Class

Public Class HgtBezeichnungTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub HgtAddressesGetTheStationName()
        f.Execute("
insert into __HGT_Stationsliste values (11010, 'Linz Stadt'), (11020, 'Wels');
insert into T_EM_HGT (adrhg, jahr) values ('Linz-11010', 2017), ('Steyr-99999', 2017), ('Enns-abc', 2017), ('Wels', 2017);
insert into t_em_ebb (adrhg, hgt_station) values ('Linz-11010', '11010'), ('Wels', '11020');")
        f.Click("Button44")
        Assert.Equal({"Enns-abc", "Linz Stadt-11010 (bis 2017 Linz)", "Steyr-99999", "Wels-11020 (bis 2017 Wels)"}, f.Values("select adrhg from T_EM_HGT order by adrhg"))
        Assert.Equal({"Linz Stadt-11010 (bis 2017 Linz)", "Wels-11020 (bis 2017 Wels)"}, f.Values("select adrhg from t_em_ebb order by adrhg"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Code wurde nicht gefunden 99999") AndAlso m.Contains("Code ist keine Zahl Enns-abc"))
    End Sub
End Class

Public Class BezugsgroesseDatumBisTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub EachOlderPeriodEndsTheDayBeforeTheNextOneStarts()
        f.Execute("
insert into T_EM_BEZGR values (0, 'Fläche'), (1, 'Personen');
insert into T_EM_ZUW_BEZGR_EBB (id, ebb_id, bezgr_id, wert, datumvon, datumbis) values
  (1, 5, 0, 100, '20150101000000', null), (2, 5, 0, 120, '20180301000000', null), (3, 5, 0, 130, '20200101000000', 'offen'), (4, 5, 1, 9, '20160101000000', null);")
        f.Click("btBezugsgroesseDatumBis")
        Assert.Equal({"1|201802280000", "2|201912310000", "3|offen", "4|"}, f.Values("select id, datumbis from T_EM_ZUW_BEZGR_EBB order by id"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Die DatumBis Werte wurden erfolgreich angepasst!"))
    End Sub
End Class

Public Class GebaeudeleittechnikTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    ' Both jobs reach the building-control SQL Server named in the settings (this machine); none answers here.
    <Fact>
    Public Sub ImportAndConnectionTestEndInTheirErrorMessage()
        f.Execute("insert into t_em_zaehler (tarif_id, anlagen_nr) values (283, 'L1O2K1'), (283, '')")
        f.Click("cmdKombiWeist")
        f.Click("Button1")
        Assert.Equal(2, f.Messages.Where(Function(m) m.StartsWith("Energiemanagement: Fehler beim Anlegen") OrElse m.StartsWith("DMMain: ")).Count())
        Assert.Empty(f.Values("select 1 from T_EM_VERBRAUCH"))
    End Sub
End Class
