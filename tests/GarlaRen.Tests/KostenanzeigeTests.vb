''' <summary>
''' Seeds one shared database with cost data for two properties, then drives the cost window through
''' its controls and checks what each result grid shows. The insert script links property 000100 to
''' building 1 with its meters, tariffs, yearly consumption, reference value 400, waste, contracts,
''' projects, invoices and rented areas, while 000200 gets almost nothing so the empty case can be
''' checked. Each test sets a callback on the fixture and clicks the button that opens the window.
''' Inside the callback it picks the property and years, presses reload, copies grid cells into
''' local variables and closes the window. Assertions run after the click returns.
''' </summary>
Public Class KostenanzeigeFixture
    Inherits Fixture

    Public Sub New()
        Execute("
insert into T_LIEGENSCHAFT (liegid, wirtschaftskoerper) values ('000100', 'Rathaus'), ('000200', 'Schule');
insert into t_em_ebb (ebb_id, liegid, bezeichnung) values (1, '000100', 'Rathaus'), (2, '000200', 'Schule');
insert into T_EM_TARIF_GRUPPE (tgru_id, tarifgruppe) values (1, 'Strom'), (2, 'Waerme');
insert into T_EM_TARIF (tarif_id, name, gruppe) values (11, 'Tag', 1), (12, 'Nacht', 1), (21, 'Fernwaerme', 2);
insert into T_EM_ENERGIE (ent_id, name, en_art) values (1, 'Strom', 'elektrisch'), (2, 'Fernwaerme', 'thermisch');
insert into t_em_zaehler (zaehler_id, energietraeger, ebb_id, zaehl_me_ja) values (1, 1, 1, 'J'), (2, 2, 1, 'J');
insert into T_EM_VERBRAUCH (ebb_id, zaehler_id, tarif_id, jahr, gmko, gmeh) values
  (1, 1, 11, 2019, 100, 1000), (1, 1, 12, 2019, 50, 800), (1, 2, 21, 2019, 250, 5000), (1, 2, 21, 2020, 300, 5200), (2, 1, 11, 2019, 999, 1);
insert into T_EM_ZUW_BEZGR_EBB (ebb_id, bezgr_id, wert, datumvon) values (1, 0, 400, '20150101000000');
insert into T_ABM_Stoffgruppen (id, Gruppenname, Kurzzeichen) values (1, 'Papier', 'P');
insert into T_ABM_Abfallarten (id, name, GrpID) values (1, 'Altpapier', 1);
insert into t_abm_zuw (rkv_id, jahr, AbfallartID, gewicht, einzelpreis, erloes, nebenkosten, kosten) values
  ('000100-001', 2019, 1, 10, 1, 5, 2, 20), ('000100-002', 2019, 1, 5, 1, 1, 1, 10), ('000100-001', 2020, 1, 7, 1, 1, 1, 7);
insert into t_pm_doc (autoid, rkvid, laufzeitbis) values (1, '000100-001', now() + interval '1 year'), (2, '000200-001', now() + interval '1 year');
insert into T_PM_VERTRAG (vertragsid, auftragswert) values (1, 1000), (2, 500);
insert into T_BAUP_PROJEKTDATEN (rkv_id, projektnr) values ('000100', 'P1');
insert into T_BAUP_SAP_PROJEKTE (projektdefinition, PSP_Element_Identifikation, jahr, abg_gesamt) values ('X-P1', '1234567890', 2019, 700), ('X-P1', '12345', 2019, 1);
insert into T_RV_RECHNUNGEN (liegid, vorbuchnrjahr, bruttobetrag) values ('000100', 2019, 120), ('000100', 2019, 80), ('000100', 2020, 60);
insert into T_MIET_AREAL (areal_id, rkv_id, name, date_to) values (1, '000100-001', 'Buero', '20991231000000'), (2, '000100-001', 'Lager', '20991231000000');
insert into T_MIET_AREAL_ZUW (areal_id, key, FlaecheZuweisung) values (1, '000100-001', 100), (2, '000100-001', 50);
insert into T_MIET_MIETER (mieter_id, name) values (1, 'Mieter GmbH');
insert into T_MIET_MIETER_ZUW (areal_id, mieter_id, date_from, date_to) values (1, 1, '20150101000000', '20991231000000');
insert into T_MIET_PREIS_TYP (id, typeid, name) values (1, 1, 'm2-Preis');
insert into t_miet_preise (preis_id, name, preis, typ) values (1, 'Buero', 5, 1), (2, 'Lager', 2, 1);
insert into T_MIET_PREIS_ZUW (id1, typ, preis_id) values (1, 2, 1), (2, 2, 2);")
    End Sub
End Class

''' <summary>
''' xUnit creates a class fixture once per test class, so both tests read the same seeded rows and
''' neither may change them.
''' </summary>
Public Class KostenanzeigeTests
    Implements IClassFixture(Of KostenanzeigeFixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As KostenanzeigeFixture)
        f = fixture
    End Sub

    ''' <summary>
    ''' Finds the grid by name anywhere below the window; Single throws if the name is missing or
    ''' repeated. It skips the new-row placeholder and returns one string per row, with the chosen
    ''' column values joined by spaces. Empty cells become empty strings, which is why some expected
    ''' rows start with or contain a double space.
    ''' </summary>
    Private Shared Function Cells(window As Form, grid As String, ParamArray columns As String()) As String()
        Dim dg = CType(window.Controls.Find(grid, True).Single(), DataGridView)
        Return dg.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join(" ", columns.Select(Function(c) Convert.ToString(r.Cells(c).Value)))).ToArray()
    End Function

    <Fact>
    Public Sub KostenanzeigeShowsThePropertysCostsForTheChosenYears()
        Dim seen As New Dictionary(Of String, String())
        ' The callback is set just before the click and reset to Nothing right after it, so a
        ' later click on the shared fixture does not run this window script again.
        f.OnWindow = Sub(window)
                         CType(window.Controls.Find("cbLiegenschaft", True).Single(), ComboBox).SelectedValue = "000100"
                         CType(window.Controls.Find("tbjahrVon", True).Single(), NumericUpDown).Value = 2019
                         CType(window.Controls.Find("tbJahrBIs", True).Single(), NumericUpDown).Value = 2020
                         CType(window.Controls.Find("cmdReload", True).Single(), Button).PerformClick()
                         seen("energie") = Cells(window, "dgEnergieanzeige", "coltarifgruppe", "colKosten")
                         seen("art") = Cells(window, "dgEnergieAnzeigeENART", "colenergieart", "colKosten", "colMenge")
                         seen("m2") = Cells(window, "dgEnerigeKostenProM2", "coltarifgruppe", "colKostenJeM2")
                         seen("abfall") = Cells(window, "dgAbfallmanagement", "colgruppenname", "colgewicht", "colkosten")
                         seen("prozess") = Cells(window, "dgprozesseLieg", "colanzeige", "colauftragswert")
                         seen("projekt") = Cells(window, "dgProjekt", "colkosten")
                         seen("rechnung") = Cells(window, "dgRechnungen", "colrechnung")
                         ' Captures column names rather than cells, pinning that the invoice grid
                         ' has exactly one column.
                         seen("rechnungSpalten") = CType(window.Controls.Find("dgRechnungen", True).Single(), DataGridView).Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.Name).ToArray()
                         seen("miete") = Cells(window, "dgMieteAreal", "colAreal", "colArealFl", "colMietername", "colPreis")
                         seen("summeEnergie") = Cells(window, "dgSummeEnergie", "jahr", "sumkosten")
                         seen("summeRechnung") = Cells(window, "dgSummeRechnung", "summebrutto")
                         seen("labels") = {window.Controls.Find("lbM2Ges", True).Single().Text, window.Controls.Find("lbM2VermietetKosten", True).Single().Text,
                                           window.Controls.Find("lbM2NichtVermietetKosten", True).Single().Text}
                         CType(window.Controls.Find("cmdClose", True).Single(), Button).PerformClick()
                     End Sub
        f.Click("cmdKostenanzeige")
        f.OnWindow = Nothing
        ' The whole load, reload and close is expected to raise no messages.
        Assert.Empty(f.Messages)
        ' The tariff-group totals match only building 1's 2019 rows: Strom is tariffs 11 and 12,
        ' 100 + 50 = 150, Waerme is 250, Summe 400. The 2020 row of 300 and building 2's 999 are
        ' not in it.
        Assert.Equal({"Strom 150", "Waerme 250", "Summe 400"}, seen("energie"))
        ' Quantities are summed per energy type as well: 1000 + 800 = 1800 for elektrisch and 5000
        ' for thermisch. The total row has an empty type, 400 and 6800.
        Assert.Equal({"elektrisch 150 1800", "thermisch 250 5000", " 400 6800"}, seen("art"))
        ' Each cost is divided by the value 400 from T_EM_ZUW_BEZGR_EBB: 150 / 400 = 0,375, 250 /
        ' 400 = 0,625 and 400 / 400 = 1, shown with a decimal comma.
        Assert.Equal({"Strom 0,375", "Waerme 0,625", "Summe 1"}, seen("m2"))
        ' Only the 2019 waste rows of both objects count: weights 10 + 5 = 15 and costs 20 + 10 =
        ' 30. The 2020 row (7, 7) is left out.
        Assert.Equal({"Papier 15 30", "Summe 15 30"}, seen("abfall"))
        ' Only the contract of document 1, whose rkvid belongs to 000100, appears, and its display
        ' column is empty.
        Assert.Equal({" 1000"}, seen("prozess"))
        ' Of the two SAP rows for project X-P1, only the one worth 700 is expected, not 700 + 1.
        Assert.Equal({"700"}, seen("projekt"))
        ' The invoice grid holds 2019's 120 + 80 = 200, while the yearly sum grid further down
        ' also lists 2020's 60.
        Assert.Equal({"200"}, seen("rechnung"))
        Assert.Equal({"colrechnung"}, seen("rechnungSpalten"))
        ' Lager has no tenant assignment, so its tenant cell is empty between area and price.
        Assert.Equal({"Buero 100 Mieter GmbH 5", "Lager 50  2"}, seen("miete"))
        ' The yearly energy totals are 100 + 50 + 250 = 400 for 2019 and the single 300 for 2020.
        Assert.Equal({"2019 400", "2020 300"}, seen("summeEnergie"))
        Assert.Equal({"200", "60"}, seen("summeRechnung"))
        ' Area labels: 100 + 50 = 150 in total, rented cost 100 × 5 = 500 and unrented cost 50 × 2
        ' = 100.
        Assert.Equal({"150", "500", "100"}, seen("labels"))
    End Sub

    <Fact>
    Public Sub KostenanzeigeOfAPropertyWithoutRowsShowsEmptyFigures()
        ' These are filled inside the callback and read after the click has returned.
        Dim energie As String() = Nothing, rechnung As String() = Nothing
        f.OnWindow = Sub(window)
                         CType(window.Controls.Find("cbLiegenschaft", True).Single(), ComboBox).SelectedValue = "000200"
                         ' Only the start year is set; the end year keeps whatever the window
                         ' shows by default.
                         CType(window.Controls.Find("tbjahrVon", True).Single(), NumericUpDown).Value = 2020
                         CType(window.Controls.Find("cmdReload", True).Single(), Button).PerformClick()
                         energie = Cells(window, "dgEnergieanzeige", "coltarifgruppe", "colKosten")
                         rechnung = Cells(window, "dgRechnungen", "colrechnung")
                     End Sub
        f.Click("cmdKostenanzeige")
        f.OnWindow = Nothing
        ' Building 2's only consumption row is from 2019, so for 2020 the grid holds just the
        ' total row with 0.
        Assert.Equal({"Summe 0"}, energie)
        ' With no invoices for 000200, the invoice grid still shows one row with an empty value.
        Assert.Equal({""}, rechnung)
    End Sub
End Class
