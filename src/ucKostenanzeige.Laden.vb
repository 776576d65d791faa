' Shows the cost figures for one property, chosen in cbLiegenschaft, across grids, labels and a
' pie chart. The constructor binds the property list and builds the fixed grid columns, and
' cmdReload then fills everything from DBlayerAuslesenKosten. The detail load uses the property's
' id and the year in tbjahrVon, and the summary load uses the range from tbjahrVon to tbJahrBIs.
' Each loader catches its own exceptions and reports them through LogHandler.ShowError. Option
' Strict Off allows the late-bound Object arithmetic and implicit conversions used below, such as
' dividing a DataRow item by a Double.
Option Strict Off
Option Explicit On
Option Infer Off

Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL.DBlayer
Imports TORTERIO.BLL

Partial Public Class ucKostenanzeige
    Inherits System.Windows.Forms.UserControl

    Sub New(ds As TORTERIODataSource)
        ' m_ds is stored first because the two loaders called at the end of the constructor query
        ' through it.
        m_ds = ds
        InitializeComponent()
        ' Automatic column generation is switched off before LoadStruktur adds explicit columns,
        ' so a bound table shows only those columns and not every field the query returns.
        dgEnergieanzeige.AutoGenerateColumns = False
        dgEnergieAnzeigeENART.AutoGenerateColumns = False
        dgAbfallmanagement.AutoGenerateColumns = False
        dgAbfallmanagementAbnehmer.AutoGenerateColumns = False
        dgprozessdokumente.AutoGenerateColumns = False
        dgprozesseLieg.AutoGenerateColumns = False

        dgProjekt.AutoGenerateColumns = False

        dgEnerigeKostenProM2.AutoGenerateColumns = False
        dgEnergiekostenjem2ENart.AutoGenerateColumns = False

        dgMieteAreal.AutoGenerateColumns = False
        dgRechnungen.AutoGenerateColumns = False

        ' The property list is bound before the columns are built, so cbLiegenschaft already has a
        ' selection when the user first presses reload.
        LoadLiegenschaften()
        LoadStruktur()

    End Sub

#Region "Load Data"
    Private Sub LoadLiegenschaften()

        Try

            Dim tbLieg As System.Data.DataTable = FMLiegenschaftsLayer.GetAlleLiegenschaften(m_ds, "liegid")
            ' DisplayMember and ValueMember are set before DataSource, so the first binding
            ' already exposes the liegid value through SelectedValue, which every query reads via
            ' CStr.
            Me.cbLiegenschaft.DisplayMember = "Wirtmitliegid"
            Me.cbLiegenschaft.ValueMember = "liegid"
            Me.cbLiegenschaft.DataSource = tbLieg
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucKostenanzeige), "Fehler beim Laden der Liegenschaften " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
#End Region

    Private Sub cmdReload_Click(sender As Object, e As EventArgs) Handles cmdReload.Click
        ' The detail and summary loads each have their own Try block, so a failure in one still
        ' lets the other refresh its grids.
        LoadDaten()
        LoadDatenUebersicht()
    End Sub


    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' This assumes the control sits on a form; ParentForm is Nothing otherwise and the call
        ' would throw.
        Me.ParentForm.Close()
    End Sub

    ''' <summary>
    ''' Builds the summary grids with the same column layout as their detail grids in LoadStruktur.
    ''' The energy summary shows Jahr in place of tarifgruppe because its rows cover a span of
    ''' years.
    ''' </summary>
    Private Sub LoadStrukturUebersicht()

        Try
            ' The third argument is the data property name, which must match a column name in the
            ' table bound later, or the column stays empty.
            FMCommon.AddTextboxColumnToDG(dgSummeEnergie, "colJahr", "Jahr", "Jahr", 10, 130)
            FMCommon.AddTextboxColumnToDG(dgSummeEnergie, "colKosten", "Kosten", "Sumkosten", 10, 80)

            FMCommon.AddTextboxColumnToDG(dgSummeAbfall, "colgewicht", "Gewicht", "gewicht", 10, 130)
            FMCommon.AddTextboxColumnToDG(dgSummeAbfall, "colerloes", "Erloes", "Erloes", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgSummeAbfall, "colnebenkosten", "Nebenkosten", "Nebenkosten", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgSummeAbfall, "colkosten", "Kosten", "Kosten", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgSummeAbfall, "colgruppenname", "Gruppenname", "Gruppenname", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgSummeAbfall, "colkurzzeichen", "Kurzzeichen", "Kurzzeichen", 10, 80)


            FMCommon.AddTextboxColumnToDG(dgSummeProzess, "colanzeige", "", "anzeige", 10, 100)
            FMCommon.AddTextboxColumnToDG(dgSummeProzess, "colauftragswert", "Auftragswert", "auftragswert", 10, 100)


            FMCommon.AddTextboxColumnToDG(dgSummeProjekt, "colkosten", "Kosten", "gesKosten", 10, 80)

            FMCommon.AddTextboxColumnToDG(dgSummeRechnung, "colrechnung", "Bruttokosten", "summebrutto", 10, 80)


        Catch ex As Exception
            LogHandler.ShowError(GetType(ucKostenanzeige), "Fehler  " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the summary grids for the year range. An exception stops at that step, so grids
    ''' earlier in the sequence show new data and later ones keep their old data.
    ''' </summary>
    Private Sub LoadDatenUebersicht()
        Try

            Dim tbTemp As System.Data.DataTable


            'Energiekosten Summe
            tbTemp = DBlayerAuslesenKosten.GetEnergiemanagementSumme(m_ds, CStr(cbLiegenschaft.SelectedValue), tbjahrVon.Value.ToString, tbJahrBIs.Value.ToString)
            dgSummeEnergie.DataSource = tbTemp

            ' AbfallDaten aufbereiten

            tbTemp = DBlayerAuslesenKosten.GetAbfallmanagementSumme(m_ds, CStr(cbLiegenschaft.SelectedValue), tbjahrVon.Value.ToString, tbJahrBIs.Value.ToString)
            dgSummeAbfall.DataSource = tbTemp

            ' Prozess Daten Aufbereiten
            tbTemp = DBlayerAuslesenKosten.GetProzessdokumente(m_ds, True)
            dgSummeProzess.DataSource = tbTemp

            'Projektdaten Summe
            tbTemp = DBlayerAuslesenKosten.GetProjektmanagementSumme(m_ds, CStr(cbLiegenschaft.SelectedValue), tbjahrVon.Value.ToString, tbJahrBIs.Value.ToString)
            dgSummeProjekt.DataSource = tbTemp

            'Rechnung Summe
            tbTemp = DBlayerAuslesenKosten.GetRechnungenSumme(m_ds, CStr(cbLiegenschaft.SelectedValue), tbjahrVon.Value.ToString, tbJahrBIs.Value.ToString)
            dgSummeRechnung.DataSource = tbTemp
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucKostenanzeige), "Fehler beim Laden der Daten(Übersicht) " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Defines the columns of every detail grid once; the data property names must match the
    ''' columns returned by the queries in LoadDaten.
    ''' </summary>
    Private Sub LoadStruktur()
        Try

            FMCommon.AddTextboxColumnToDG(dgEnergieanzeige, "coltarifgruppe", "Tarifgruppe", "tarifgruppe", 10, 130)
            FMCommon.AddTextboxColumnToDG(dgEnergieanzeige, "colKosten", "Kosten", "Sumkosten", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgEnergieAnzeigeENART, "colenergieart", "Energieart", "en_art", 10, 130)
            FMCommon.AddTextboxColumnToDG(dgEnergieAnzeigeENART, "colKosten", "Kosten", "Sumkosten", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgEnergieAnzeigeENART, "colMenge", "Menge", "summenge", 10, 80)

            FMCommon.AddTextboxColumnToDG(dgEnerigeKostenProM2, "coltarifgruppe", "Tarifgruppe", "tarifgruppe", 10, 130)


            FMCommon.AddTextboxColumnToDG(dgEnerigeKostenProM2, "colKosten", "Kosten", "Sumkosten", 10, 80)
            ' The m2 and kostenjem2 columns have no source column in the energy query itself;
            ' LoadDaten appends them to the table before binding it.
            FMCommon.AddTextboxColumnToDG(dgEnerigeKostenProM2, "colM2", "M2", "m2", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgEnerigeKostenProM2, "colKostenJeM2", "Kosten pro m2", "kostenjem2", 10, 80)


            FMCommon.AddTextboxColumnToDG(dgEnergiekostenjem2ENart, "coltarifgruppe", "Energieart", "en_art", 10, 130)
            FMCommon.AddTextboxColumnToDG(dgEnergiekostenjem2ENart, "colKosten", "Kosten", "Sumkosten", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgEnergiekostenjem2ENart, "colM2", "M2", "m2", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgEnergiekostenjem2ENart, "colKostenJeM2", "Kosten pro m2", "kostenjem2", 10, 80)


            FMCommon.AddTextboxColumnToDG(dgAbfallmanagement, "colgewicht", "Gewicht", "gewicht", 10, 130)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagement, "colerloes", "Erloes", "Erloes", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagement, "colnebenkosten", "Nebenkosten", "Nebenkosten", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagement, "colkosten", "Kosten", "Kosten", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagement, "colgruppenname", "Gruppenname", "Gruppenname", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagement, "colkurzzeichen", "Kurzzeichen", "Kurzzeichen", 10, 80)

            FMCommon.AddTextboxColumnToDG(dgAbfallmanagementAbnehmer, "colAbnehmer", "Abnehmer", "Abnehmername", 10, 130)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagementAbnehmer, "colgruppenname", "Gruppenname", "Gruppenname", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagementAbnehmer, "colkurzzeichen", "Kurzzeichen", "Kurzzeichen", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagementAbnehmer, "colgewicht", "Gewicht", "gewicht", 10, 130)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagementAbnehmer, "colerloes", "Erloes", "Erloes", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagementAbnehmer, "colnebenkosten", "Nebenkosten", "Nebenkosten", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgAbfallmanagementAbnehmer, "colkosten", "Kosten", "Kosten", 10, 80)


            FMCommon.AddTextboxColumnToDG(dgprozessdokumente, "colanzeige", "", "anzeige", 10, 100)
            FMCommon.AddTextboxColumnToDG(dgprozessdokumente, "colauftragswert", "Auftragswert", "auftragswert", 10, 100)

            FMCommon.AddTextboxColumnToDG(dgprozesseLieg, "colanzeige", "", "anzeige", 10, 100)
            FMCommon.AddTextboxColumnToDG(dgprozesseLieg, "colauftragswert", "Auftragswert", "auftragswert", 10, 100)

            FMCommon.AddTextboxColumnToDG(dgProjekt, "colkosten", "Kosten", "gesKosten", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgRechnungen, "colrechnung", "Bruttokosten", "summebrutto", 10, 80)


            FMCommon.AddTextboxColumnToDG(dgMieteAreal, "colAreal", "Arealname", "Arealname", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgMieteAreal, "colArealFl", "Fläche", "Arealflaeche", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgMieteAreal, "colMietername", "Mietername", "mietername", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgMieteAreal, "colPreistypname", "Preistyp", "preistypname", 10, 80)
            FMCommon.AddTextboxColumnToDG(dgMieteAreal, "colPreis", "Preis", "preis", 10, 80)


        Catch ex As Exception
            LogHandler.ShowError(GetType(ucKostenanzeige), "Fehler beim Anlegen der Struktur " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every detail grid, the pie chart and the area labels for one property and the single
    ''' year in tbjahrVon; tbJahrBIs is not read here.
    ''' </summary>
    Private Sub LoadDaten()


        Try

            Dim tbTemp As System.Data.DataTable
            Dim liegid As String = CStr(cbLiegenschaft.SelectedValue)
            Dim jahr As String = tbjahrVon.Value.ToString
            'Energiemanagement Liste
            tbTemp = DBlayerAuslesenKosten.GetEnergiemanagement(m_ds, True, liegid, jahr)
            dgEnergieanzeige.DataSource = tbTemp

            ' The second argument marks the last row as a sum row, which Loadchart leaves out of
            ' the pie.
            Loadchart(tbTemp, True)
            'Energiemanagement Liste nach Art
            tbTemp = DBlayerAuslesenKosten.GetEnergiemanagementNachArt(m_ds, True, liegid, jahr)
            dgEnergieAnzeigeENART.DataSource = tbTemp

            LoadchartEnergieNachArt(tbTemp, True)
            ' AbfallDaten aufbereiten

            tbTemp = DBlayerAuslesenKosten.GetAbfallmanagement(m_ds, True, liegid, jahr)
            dgAbfallmanagement.DataSource = tbTemp

            ' ABFALL NACH ABNEHMER

            tbTemp = DBlayerAuslesenKosten.GetAbfallmanagementNachAbnehmer(m_ds, True, liegid, jahr)
            dgAbfallmanagementAbnehmer.DataSource = tbTemp

            ' Prozess Daten Aufbereiten
            tbTemp = DBlayerAuslesenKosten.GetProzessdokumente(m_ds, False)
            dgprozessdokumente.DataSource = tbTemp

            ' This overload adds liegid and feeds the property-specific process grid, while the
            ' call above without liegid fills dgprozessdokumente.
            tbTemp = DBlayerAuslesenKosten.GetProzessdokumente(m_ds, False, liegid)
            dgprozesseLieg.DataSource = tbTemp

            'Projektdaten
            tbTemp = DBlayerAuslesenKosten.GetProjektmanagement(m_ds, False, liegid, jahr)
            dgProjekt.DataSource = tbTemp

            'Rechnungen

            tbTemp = DBlayerAuslesenKosten.GetRechnungen(m_ds, False, liegid, jahr)
            dgRechnungen.DataSource = tbTemp

            ' Datenregion Energie


            Dim m2 As Double = FMEnergiemanagement.GetM2ByJahr(m_ds, 0, jahr, liegid)


            ' The energy table is queried again rather than reusing the one bound to
            ' dgEnergieanzeige, and the two extra columns are added to this new table.
            tbTemp = DBlayerAuslesenKosten.GetEnergiemanagement(m_ds, True, liegid, jahr)
            ' Columns.Add with only a name creates String columns, so the quotient and area are
            ' stored as text; for example, 3.0 is stored as "3".
            tbTemp.Columns.Add("M2")
            tbTemp.Columns.Add("kostenjem2")
            For Each tbRow As DataRow In tbTemp.Rows
                ' Every row is divided, including a sum row if the query returns one. Example:
                ' 1200 in costs over 400 m² gives 3. The m2 value is fetched once and used for
                ' every row. Without a recorded area (0 m²) the cost per m² stays empty.
                If m2 <> 0 Then tbRow("kostenjem2") = tbRow("sumkosten") / m2
                ' The lookup finds the column added as "M2" because DataTable column names are
                ' matched without regard to case when they are unique.
                tbRow("m2") = m2

            Next
            dgEnerigeKostenProM2.DataSource = tbTemp


            'Energiekosten nach Art im Bezug auf M2

            m2 = FMEnergiemanagement.GetM2ByJahr(m_ds, 0, jahr, liegid)


            tbTemp = DBlayerAuslesenKosten.GetEnergiemanagementNachArt(m_ds, True, liegid, jahr)

            tbTemp.Columns.Add("M2")
            tbTemp.Columns.Add("kostenjem2")
            For Each tbRow As DataRow In tbTemp.Rows
                ' As for the tariff grid, every row including a possible sum row is divided, and
                ' an area of 0 leaves kostenjem2 empty.
                If m2 <> 0 Then tbRow("kostenjem2") = tbRow("sumkosten") / m2
                tbRow("m2") = m2

            Next
            dgEnergiekostenjem2ENart.DataSource = tbTemp


            'Übersicht
            'Auftragssumme
            tbKostenAuftragSumme.Text = DBlayerAuslesenKosten.GetAuftragsverwaltungSumme(m_ds, liegid, jahr)

            lbM2Ges.Text = DBlayerAuslesenKosten.GetGesM2ByLiegID(m_ds, liegid, jahr)

            'Daten werden von DB gelesen
            tbTemp = DBlayerAuslesenKosten.GetM2ArealByLiegID(m_ds, liegid, jahr)
            dgMieteAreal.DataSource = tbTemp


            ' Unlike the neighbouring calls, GetPreisVermietet receives the table already bound to
            ' dgMieteAreal instead of m_ds; the flag selects the rented (True) or unrented (False)
            ' total.
            lbM2VermietetKosten.Text = DBlayerAuslesenKosten.GetPreisVermietet(tbTemp, True)
            lbM2NichtVermietetKosten.Text = DBlayerAuslesenKosten.GetPreisVermietet(tbTemp, False)


            lbM2Vermietet.Text = DBlayerAuslesenKosten.GetGesM2Vermietet(m_ds, liegid, jahr)
            lbM2NichtVermietet.Text = DBlayerAuslesenKosten.GetGesM2NICHTVermietet(m_ds, liegid, jahr)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucKostenanzeige), "Fehler beim Laden der Daten " & vbNewLine & ex.Message, ex)
        End Try


    End Sub


    ''' <summary>
    ''' Rebuilds the energy pie chart from a table with sumkosten and tarifgruppe columns, one slice
    ''' per row.
    ''' </summary>
    Private Sub Loadchart(ByVal dt As System.Data.DataTable, ByVal showSummenZeile As Boolean)
        Try
            ' The upper loop bound is the last row index, lowered by one more when a sum row is
            ' present. Example: 5 rows with a sum row give a bound of 3, so rows 0 to 3 become
            ' four slices and row 4 is skipped. One row with a sum row gives -1, and no slice is
            ' drawn.
            Dim anzahlZeilen As Integer = dt.Rows.Count - 1
            If showSummenZeile Then
                anzahlZeilen -= 1
            End If
            ' Clearing first stops repeated reloads from stacking series; adding a second series
            ' named "Energie" would throw.
            ChartEnergie.Series.Clear()
            ChartEnergie.Titles.Clear()
            ChartEnergie.Series.Add("Energie")

            ChartEnergie.Series("Energie").ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie

            ChartEnergie.Series("Energie").IsValueShownAsLabel = False


            For i As Integer = 0 To anzahlZeilen
                Dim dr As System.Data.DataRow = dt.Rows(i)
                ChartEnergie.Series("Energie").Points.Add(dr.Item("sumkosten"))
                ' Points(i) matches the point just added because the series was created empty. A
                ' DBNull tarifgruppe makes CStr throw, which leaves the chart holding the slices
                ' added so far.
                ChartEnergie.Series("Energie").Points(i).LegendText = CStr(dr.Item("tarifgruppe"))
            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucKostenanzeige), "Fehler beim befüllen des Chart " & vbNewLine & ex.Message, ex)
        End Try


    End Sub

End Class
