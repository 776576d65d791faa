''' <summary>
''' Tests drive DMMain's energy-management jobs: each class seeds its own database, writes a
''' workbook where the job opens it or starts the building-control server, clicks the job's button,
''' and compares table rows and shown messages. f.Values returns rows as strings, so null and an
''' empty string both show as nothing between two "|". StartServer and StopServer bracket the click,
''' with the stop in Finally so a failing click still shuts the server down.
''' </summary>
Public Class MagStPoeltenImportTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub StPoeltenImportReplacesSitesMetersAndConsumption()
        f.Execute("insert into t_em_zaehler (zaehler_nr) values ('alt'); insert into T_EM_VERBRAUCH (jahr) values (2000);")
        ' This click comes before the test writes any workbook, and 'alt' must survive it, so the
        ' job replaces nothing without its input.
        f.Click("cmdImportMagStPoelten")
        Assert.Equal({"alt"}, f.Values("select zaehler_nr from t_em_zaehler"))
        ' In a meter row of 18 columns, column 1 becomes vertrags_id, 2 the site, 3 the number in
        ' "Gebiet 4", 5 the meter number and 6 the location. The pairs 13/14, 15/16 and 17/18 hold
        ' 2011, 2012 and 2013.
        Dim meter = Function(ebb As String, sort As String, nr As String, ort As String, zk2011 As Object, spitze2011 As Object)
                        Return Row(18, (1, ebb), (2, sort), (3, 4), (5, nr), (6, ort), (13, zk2011), (14, spitze2011), (15, 200), (16, 20), (17, 300), (18, 30))
                    End Function
        ' Three meters lie between the header row and the "Ende" row. The second meter has empty
        ' 2011 cells, and the third repeats the number Z-1 under another contract.
        Workbooks.Write("C:\Temp\Zaehlerstand.xls", ("Tabelle1", {Row(18, (1, "EBB"), (18, "Spitze 2013")), meter("V1", "S1", "Z-1", " Schule", 100, 10),
                                                                  meter("V1", "S1", "Z-2", "Turnhalle", Nothing, Nothing), meter("V2", "S2", "Z-1", "Hort", 5, 1), Row(18, (1, "Ende"))}))
        f.Click("cmdImportMagStPoelten")
        ' Column 3 is 4 in every row and gives the single type "Gebiet 4". Sites follow column 2,
        ' so the two S1 rows share one site.
        Assert.Equal({"Gebiet 4|Gebiet 4"}, f.Values("select typbezeichnung, typgruppe from t_em_ebbtyp"))
        Assert.Equal({"S1|000001", "S2|000001"}, f.Values("select bezeichnung, liegid from t_em_ebb order by ebb_id"))
        Assert.Equal({"Z-1|Schule|V1|J|201312310000", "Z-2|Turnhalle|V1|J|201312310000", "Z-1|Hort|V2|J|201312310000"},
                     f.Values("select zaehler_nr, zaehler_name, vertrags_id, zaehl_me_ja, datum_lverbrauch from t_em_zaehler order by zaehler_id"))
        ' Three meters times three years makes 9 rows, so Turnhalle's empty 2011 cells still give
        ' a row, and the old 2000 row is gone.
        Assert.Equal(9, f.Values("select 1 from T_EM_VERBRAUCH").Length)
        ' The first cell of each year's pair goes to gmeh and the second to gmko: Schule's 100 and
        ' 10 for 2011 become gmeh 100 and gmko 10.
        Assert.Equal({"2011|10|100", "2012|20|200", "2013|30|300"}, f.Values("select v.jahr, v.gmko, v.gmeh from T_EM_VERBRAUCH v join t_em_zaehler z on z.zaehler_id = v.zaehler_id where z.zaehler_name = 'Schule' order by jahr"))
        ' The repeated number is reported with its location, yet the Hort meter is still stored,
        ' as the three meters above show.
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
        ' Schule, the only single open meter, ends with RSE-9 from its last row despite the empty
        ' row before it. The doubled Hort and Bad, which has an end date, get nothing.
        Assert.Equal({"Schule|RSE-9", "Hort|", "Hort|", "Bad|"}, f.Values("select zaehler_nr, rse from t_em_zaehler order by zaehler_id"))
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
        ' Meter 1 takes its earliest zeit_von (201401010000, not 201503010000) and is flagged in
        ' autodatumbeginn. Meter 2's empty-string begin counts as missing, but it has no
        ' consumption, so it stays empty and is reported. Meter 3 keeps its begin despite
        ' consumption from 2000.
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
        ' Each site address becomes its original, "-" and its station, so Linz and 11010 give
        ' Linz-11010. That missing address is copied from the Linz rows once per year (2016, 2017)
        ' with automanlage 1, although two sites share it. Wels-11020 already existed, and the old
        ' Alt-1 row with automanlage 1 is removed.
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
insert into T_EM_HGT (adrhg, jahr) values ('Linz-11010', 2017), ('Steyr-99999', 2017), ('Enns-abc', 2017), ('Wels', 2017), ('Freistadt', 2017);
insert into t_em_ebb (adrhg, hgt_station) values ('Linz-11010', '11010'), ('Wels', '11020');")
        f.Click("Button44")
        ' A resolved address becomes station name, "-", code, and "(bis 2017 " with the old name
        ' before the code. Wels has no code but is resolved through its site's station. Freistadt,
        ' Steyr-99999 and Enns-abc keep their text.
        Assert.Equal({"Enns-abc", "Freistadt", "Linz Stadt-11010 (bis 2017 Linz)", "Steyr-99999", "Wels-11020 (bis 2017 Wels)"}, f.Values("select adrhg from T_EM_HGT order by adrhg"))
        Assert.Equal({"Linz Stadt-11010 (bis 2017 Linz)", "Wels-11020 (bis 2017 Wels)"}, f.Values("select adrhg from t_em_ebb order by adrhg"))
        Assert.Contains(f.Messages, Function(m) m.Contains("Code wurde nicht gefunden 99999") AndAlso m.Contains("Code ist keine Zahl Enns-abc") AndAlso
                                                m.Contains("Adresse ohne Code Freistadt" & vbCrLf & "in der T_EM_EBB gibt es keinen passenden Stationseintrag"))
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
        ' Each period of a site and Bezugsgröße ends the day before the next one starts. 20180301
        ' gives 201802280000 and 20200101 gives 201912310000, written with 12 digits. The latest
        ' period keeps 'offen', and id 4, alone in its group, stays empty.
        Assert.Equal({"1|201802280000", "2|201912310000", "3|offen", "4|"}, f.Values("select id, datumbis from T_EM_ZUW_BEZGR_EBB order by id"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Die DatumBis Werte wurden erfolgreich angepasst!"))
    End Sub
End Class

Public Module BuildingControl
    ' The building-control server (i96X) on its stand-in, where its configuration has it listen, over the test class's
    ' database with the building-control tables.
    Public Function StartServer(f As Fixture, rows As String) As I96X.TdsServer
        f.Execute(File.ReadAllText(Path.Combine(Fixture.RepoRoot, "stubs", "db", "i96x", "01_tables.sql")) & rows)
        Dim server As New I96X.TdsServer(Fixture.AppSettingsOf("I96X.exe")("Listen").Value, f.ConnectionString)
        server.Start()
        Return server
    End Function

    Public Sub StopServer(server As I96X.TdsServer)
        server.Stop()
        ' Without this, pooled SqlClient connections to the stopped server could be handed to a
        ' later test.
        SqlClient.SqlConnection.ClearAllPools()
    End Sub
End Module

Public Class VerbindungstestTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub ConnectionTestShowsTheNumberOfOutstations()
        Dim server = StartServer(f, "insert into Outstations values (1, 1, 2), (2, 1, 3), (3, 2, 1);")
        Try
            f.Click("Button1")
        Finally
            StopServer(server)
        End Try
        ' Each message is cut at its first colon, which drops the window title the fixture puts in
        ' front. Exactly one message is expected, and its 3 matches the three Outstations rows.
        Assert.Equal({": 3"}, f.Messages.Select(Function(m) m.Substring(m.IndexOf(":"c))))
    End Sub
End Class

Public Class GebaeudeleittechnikImportTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    ' Monthly maxima of the readings above zero since 2013: the first month is the starting reading, later ones count the difference.
    <Fact>
    Public Sub ImportWritesMonthlyConsumptionFromTheReadings()
        f.Execute("insert into t_em_zaehler (zaehler_id, versorger_id, ebb_id, tarif_id, anlagen_nr) values (1, 3, 4, 283, 'L1O2K1'), (2, 3, 4, 51, 'L9O9K9'), (3, 3, 4, 999, 'L1O2K1')")
        Dim server = StartServer(f, "
insert into lans values (10, 1); insert into Outstations values (20, 10, 2); insert into StrategyList values (100, 20, 'K1'), (101, 20, 'K2');
insert into PointValue values (100, '2014-01-05 08:00', 1000), (100, '2014-01-20 08:00', 1050), (100, '2014-02-10 08:00', 1200), (100, '2014-03-01', 0),
  (100, '2014-04-03', 1500), (100, '2012-06-01', 50), (101, '2014-01-01', 7777);")
        Try
            f.Click("cmdKombiWeist")
        Finally
            StopServer(server)
        End Try
        Assert.Contains(f.Messages, Function(m) m.EndsWith("Der Import war erfolgreich"))
        ' Only meter 1 gets rows, although meter 3 shares its anlagen_nr. January's maximum 1050
        ' is the start, so its value is 0. February's 1200 gives 150. March has no reading above
        ' zero and is skipped, so April's 1500 counts against 1200, giving 300. tage is the
        ' month's length.
        Assert.Equal({"1|3|4|283|20140101000000|20140131000000|0|0|2014|31", "1|3|4|283|20140201000000|20140228000000|150|150|2014|28",
                      "1|3|4|283|20140401000000|20140430000000|300|300|2014|30"},
                     f.Values("select zaehler_id, versorger_id, ebb_id, tarif_id, zeit_von, zeit_bis, gmeh, gmko, jahr, tage from T_EM_VERBRAUCH order by vb_id"))
        ' menge_e is the month's maximum and menge_a the previous month's maximum; the first month
        ' uses its own.
        Assert.Equal({"1050|1050", "1200|1050", "1500|1200"}, f.Values("select menge_e, menge_a from T_EM_VERBRAUCH_DETAIL order by id"))
    End Sub
End Class
