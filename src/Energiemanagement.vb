' Holds shared import and maintenance routines for meters, consumption records, sites (EBB) and
' HGT rows. Each routine takes a TORTERIODataSource, collects notes in strProtokoll, shows them in
' one window at the end, and reports any exception through LogHandler. Datenimport turns monthly
' readings from a second SQL Server database into monthly consumption rows. DatenimportMagValdeTo
' and DatenRSEMagValdeTo read a worksheet through Excel automation: the first rebuilds meters,
' sites and yearly consumption (written by InsertVerbrauchMagValdeTo), and the second sets RSE on
' existing meters. The remaining routines fill missing meter start dates, copy HGT rows to
' address-station keys and rename those keys from a station list.
Imports TORTERIO.XMLStructure
Imports System.Drawing
Imports PlugInLib
Imports TORTERIO
Imports TORTERIO.BLL

''' <summary>
''' Has only Shared members and one constant, so no state survives from one call to the next.
''' </summary>
Public Class Energiemanagement
    ''' <summary>
    ''' Spliced unquoted into the IN list of Datenimport's meter query, so it must stay a
    ''' comma-separated list of numeric ids.
    ''' </summary>
    Const tTarifID As String = "283,51,413"
#Region "Import DRARALIO CA-Tools"
    ''' <summary>
    ''' Reads every meter that has one of the tTarifID tariffs and a non-empty ANLAGEN_NR. For each
    ''' one it fetches a month-by-month reading series from the external database and writes one
    ''' consumption row per month through DBLayer.InsertVerbrauch. No transaction is opened here, so
    ''' rows written before an exception are not rolled back by this routine.
    ''' </summary>
    Public Shared Sub Datenimport(ByVal ds As TORTERIODataSource)
        Try
            Dim connectionString As String = My.Settings.I96XImport
            ' The connection is never opened explicitly. SqlDataAdapter.Fill opens a closed
            ' connection and closes it again around each query.
            Dim connection As New SqlClient.SqlConnection(connectionString)
            Dim strQuery As String

            ' Meters come from ds, but their readings come from the second connection. The two
            ' sides are linked only through the text of ANLAGEN_NR.
            strQuery = "select * from t_em_zaehler where tarif_id in(" & tTarifID & ") and ANLAGEN_NR is not null and len(anlagen_nr) >0"
            Dim dt As DataTable = ds.RunQuery(strQuery)
            For Each dr As DataRow In dt.Rows
                Dim strQueryMst As String = ""
                ' The highest positive value of each calendar month becomes that month's reading,
                ' one result row per year and month.
                strQueryMst += "select year(datatime) as jahr,MONTH(datatime) as monat,max(DataValue) as wert" & vbCrLf
                strQueryMst += " from lans as l" & vbCrLf
                strQueryMst += "inner join Outstations as o on l.lanID = o.lanID" & vbCrLf
                strQueryMst += "inner join StrategyList as s on o.outstationID = s.outstationID" & vbCrLf
                strQueryMst += "inner join PointValue as p on s.theIndex = p.PointID" & vbCrLf
                ' The key is rebuilt from three columns. LanNo 1, NodeAddress 12 and item "I3"
                ' give "L1O12I3", which must equal ANLAGEN_NR character for character.
                strQueryMst += "where 'L' + CONVERT(varchar(10),l.LanNo) + 'O' + CONVERT(varchar(10),o.NodeAddress) + s.item =@anlagenNr" & vbCrLf
                ' Values of zero or below are filtered out here. The first-month rule further down
                ' depends on this filter.
                strQueryMst += "and p.DataValue > 0 and year(datatime) >= '2013' " & vbCrLf
                strQueryMst += "group by year(datatime),MONTH(datatime)" & vbCrLf
                ' The ascending order is required, because each month's consumption is computed as
                ' the difference to the row before it.
                strQueryMst += "order by  year(datatime),MONTH(datatime)" & vbCrLf

                Dim dtMst As New DataTable
                Dim cmdMst As New SqlClient.SqlCommand(strQueryMst, connection)
                ' ANLAGEN_NR is bound as a parameter rather than spliced into the text, so quotes
                ' or other characters in it are matched literally.
                cmdMst.Parameters.AddWithValue("@anlagenNr", dr("ANLAGEN_NR").ToString)
                Dim adptMst As New SqlClient.SqlDataAdapter(cmdMst)
                adptMst.Fill(dtMst)
                If dtMst.Rows.Count > 0 Then

                    ' Reset for each meter, so every meter's first returned month again counts as
                    ' the starting point.
                    Dim wertFrueherJahr As Double = 0
                    For Each drMst As DataRow In dtMst.Rows
                        ' The month becomes a range from day 1 to its last day. February of a leap
                        ' year gives day 29 for bis; other years give 28.
                        Dim von As Date = New Date(drMst("jahr"), drMst("Monat"), 1)
                        Dim bis As Date = New Date(drMst("jahr"), drMst("Monat"), Date.DaysInMonth(drMst("jahr"), drMst("Monat")))
                        Dim verbrauch As Double = 0
                        Dim wertfrueher As Double = 0
                        Dim werte As Double = 0
                        ' Only values above zero are queried, so wertFrueherJahr is zero only
                        ' before the first month. That month's reading is the starting point, so
                        ' its consumption is 0. Readings 1000, 1150 and 1300 give 0, 150 and 150.
                        If wertFrueherJahr = 0 Then
                            werte = drMst("wert")
                            wertfrueher = werte
                            verbrauch = werte - wertfrueher
                        Else
                            wertfrueher = wertFrueherJahr
                            werte = drMst("wert")
                            verbrauch = werte - wertfrueher
                        End If
                        ' The same consumption value is passed in two argument positions. The day
                        ' count is recomputed from the same year and month that were used for bis.
                        DBLayer.InsertVerbrauch(ds, dr("versorger_id"), dr("Ebb_id"), dr("zaehler_id"), dr("tarif_id"), FMCommon.DateToString(von), FMCommon.DateToString(bis), verbrauch, verbrauch, drMst("jahr"), Date.DaysInMonth(drMst("jahr"), drMst("Monat")), werte, wertfrueher)
                        ' Carried to the next month of this meter. If a month has no rows, the
                        ' next present month takes the whole difference: readings of 1000 in March
                        ' and 1300 in May, with none in April, give a May row of 300.
                        wertFrueherJahr = drMst("wert")
                    Next
                End If
            Next
            ' Reached only when every meter finished without an exception.
            MsgBox("Der Import war erfolgreich", MsgBoxStyle.Information)
        Catch ex As Exception
            ' Any failure ends the whole import here. Meters not yet reached are skipped, and
            ' earlier rows stay as written.
            LogHandler.ShowError(GetType(Energiemanagement), "Fehler beim Anlegen " & vbCrLf & ex.Message, ex)
            Exit Sub
        End Try
    End Sub


#End Region

#Region "DRARALIO__Datenimport Magistrat"
    ''' <summary>
    ''' Rebuilds meters, sites, site types and consumption from the first worksheet of a fixed
    ''' workbook. For each data row it finds or creates a type and a site, inserts a new meter,
    ''' writes three yearly consumption records and sets the meter's last-consumption stamp.
    ''' </summary>
    Public Shared Sub DatenimportMagValdeTo(ByVal ds As TORTERIODataSource)

        Try
            Dim strProtokoll As String = ""
            Dim strQuery As String
            ' The tables are emptied before reading, so the import replaces all meters,
            ' consumption rows and sites rather than adding to them. All of it runs in one
            ' transaction, so a failed import leaves the earlier data in place.
            ds.BeginTransaction()
            ' With all five tables emptied first, the lookups below can only find rows created
            ' earlier in this same run. Sheet rows that share an area or site therefore share one
            ' type row or one site row.
            strQuery = "delete from t_em_zaehler"
            ds.ExcecuteNonQuery(strQuery)
            strQuery = "delete from t_em_verbrauch"
            ds.ExcecuteNonQuery(strQuery)
            strQuery = "delete from t_em_verbrauch_detail"
            ds.ExcecuteNonQuery(strQuery)
            strQuery = "delete from t_em_ebbtyp"
            ds.ExcecuteNonQuery(strQuery)
            strQuery = "delete from t_em_ebb"
            ds.ExcecuteNonQuery(strQuery)
            ' Excel is late-bound through CreateObject, so no interop reference is needed. The
            ' workbook opens at a fixed path, visibly, and only its first worksheet is read.
            Dim Excel As Object = CreateObject("Excel.Application")
            Excel.Visible = True
            Dim sheet As Object = Excel.Workbooks.Open("C:\Temp\Zaehlerstand.xls").Worksheets(1)

            'Anzahl kann noch geändert werden, die max Anzahl der Zeilen

            Dim MyValues As Array = sheet.UsedRange.Value

            ' UsedRange.Value was already copied into a two-dimensional array indexed from 1, so
            ' Excel can quit before the loop and the loop works only on that array.
            Excel.Quit()
            Dim zeile As Integer = 1

            ' Row 1 is the header. Reading stops at the first row whose column 6 is empty, and
            ' rows past 300 are never read.
            For i = 2 To 300
                'Daten prüfen
                If MyValues(i, 6) = Nothing Then
                    Exit For
                End If
                ' Column 1 becomes the meter's vertrags_id, column 2 the site name, column 3 the
                ' area, column 5 the meter number and column 6 the meter name. Leading spaces are
                ' trimmed from column 6.
                Dim EBBBezeichnung As String = MyValues(i, 1).ToString
                Dim ZaehlerNr As String = MyValues(i, 5).ToString
                Dim Standort As String = MyValues(i, 6).ToString.TrimStart(" ")
                Dim ebb_typTXT As String = ""
                Dim zaehlerId As Integer = 0
                ' An area value of 4 in column 3 gives the type "Gebiet 4", which is stored as
                ' both typbezeichnung and typgruppe.
                Dim TypBezeichnung As String = "Gebiet " & MyValues(i, 3).ToString
                zeile += 1
                Dim sortnummer As String = MyValues(i, 2).ToString
                Dim EbbID As Integer = 0
                Dim TypID As Integer = 0

                'EBB_Typ anlegen
                Dim strSQL As String = "select * from t_em_ebbtyp where typbezeichnung='" & TypBezeichnung.Replace("'", "''") & "' "
                ' Apostrophes are doubled in the name, so a value containing a quote still forms a
                ' valid string literal and matches.
                Dim dt As DataTable = ds.RunQuery(strSQL)
                If (dt.Rows.Count = 0) Then
                    Dim InsertDS As New InsertUpateManager(ds, "t_em_ebbtyp")
                    InsertDS.AddDataParameter("typbezeichnung", TypBezeichnung)
                    InsertDS.AddDataParameter("typgruppe", TypBezeichnung)
                    InsertDS.PerformInsert()
                    ' A new type takes the id from GetMaxAutoIDFromTable, while an existing one
                    ' reuses its stored typ_id. Later rows with the same area reach the Else
                    ' branch.
                    TypID = FMCommon.GetMaxAutoIDFromTable(ds, "t_em_ebbtyp", "typ_id")
                Else
                    TypID = dt.Rows(0)("typ_id")
                End If

                'EBB anlegen
                Dim strSQLTYP As String = "select * from t_em_ebb where bezeichnung='" & sortnummer.Replace("'", "''") & "' and typ_id=" & TypID
                ' A site is matched on name and type together, so the same sortnummer under two
                ' areas produces two separate sites.
                Dim dttyp As DataTable = ds.RunQuery(strSQLTYP)

                If (dttyp.Rows.Count = 0) Then
                    ' Every site created here gets the same fixed location and organisation
                    ' values. Only bezeichnung and typ_id differ between sites.
                    Dim InsertDS As New InsertUpateManager(ds, "T_em_ebb")
                    InsertDS.AddDataParameter("liegid", "000001")
                    InsertDS.AddDataParameter("bezeichnung", sortnummer)
                    InsertDS.AddDataParameter("Strasse", "Musterplatz 1")
                    InsertDS.AddDataParameter("PLZ", "1000")
                    InsertDS.AddDataParameter("Ort", "Musterstadt")
                    InsertDS.AddDataParameter("typ_id", TypID)
                    InsertDS.AddDataParameter("abteilung", 75)
                    InsertDS.AddDataParameter("objid", "000")
                    InsertDS.PerformInsert()
                    EbbID = FMCommon.GetMaxAutoIDFromTable(ds, "t_em_ebb", "ebb_id")
                Else
                    EbbID = dttyp.Rows(0)("ebb_id")

                End If
                ' Columns 13/14, 15/16 and 17/18 hold one year each. The ZK value is passed as
                ' the quantity and the ZKSpitze value as the cost argument of
                ' InsertVerbrauchMagValdeTo.
                Dim ZK2011 As Double = 0
                Dim ZKSpitze2011 As Double = 0
                Dim ZK2012 As Double = 0
                Dim ZKSpitze2012 As Double = 0
                Dim ZK2013 As Double = 0
                Dim ZKSpitze2013 As Double = 0
                ' An empty cell leaves 0. A cell with text that cannot be converted to Double
                ' throws, which rolls back the whole import, deletes included.
                If Not MyValues(i, 13) = Nothing Then
                    ZK2011 = MyValues(i, 13)
                End If
                If Not MyValues(i, 14) = Nothing Then
                    ZKSpitze2011 = MyValues(i, 14)
                End If
                If Not MyValues(i, 15) = Nothing Then
                    ' Columns 15 to 18 go through ToString before the implicit conversion to
                    ' Double, so that parse follows the current culture.
                    ZK2012 = MyValues(i, 15).ToString
                End If
                If Not MyValues(i, 16) = Nothing Then
                    ZKSpitze2012 = MyValues(i, 16).ToString
                End If
                If Not MyValues(i, 17) = Nothing Then
                    ZK2013 = MyValues(i, 17).ToString
                End If
                If Not MyValues(i, 18) = Nothing Then
                    ZKSpitze2013 = MyValues(i, 18).ToString
                End If

                'Zähler prüfen ob es den schon gibt
                Dim zählerds As DataTable
                ' An existing meter number is only logged. The insert below still runs, so a
                ' repeated number in the sheet yields a second meter.
                strSQL = "select * from t_em_zaehler where zaehler_nr='" & ZaehlerNr.Replace("'", "''") & "'"
                zählerds = ds.RunQuery(strSQL)
                If zählerds.Rows.Count <> 0 Then
                    strProtokoll += "Zählernummer(" & ZaehlerNr & ") bereits vorhanden || Standort: " & Standort & " || EBB-Typ: " & ebb_typTXT & vbCrLf
                End If
                ' Each processed sheet row creates exactly one meter. Supplier 30 and tariff 1
                ' match the values InsertVerbrauchMagValdeTo writes, and datum_beginn equals the
                ' zeit_von of the first yearly record.
                Dim InsertDS2 As New InsertUpateManager(ds, "T_em_zaehler")
                InsertDS2.AddDataParameter("zaehler_nr", ZaehlerNr)
                InsertDS2.AddDataParameter("zaehler_art", 0)
                InsertDS2.AddDataParameter("zaehler_periode", 365)
                InsertDS2.AddDataParameter("zaehler_name", Standort)
                InsertDS2.AddDataParameter("versorger_id", 30)
                InsertDS2.AddDataParameter("vertrags_id", EBBBezeichnung)
                InsertDS2.AddDataParameter("energietraeger", 7)
                InsertDS2.AddDataParameter("Einheit", "kWh")
                InsertDS2.AddDataParameter("sub_zaehler_id", 0)
                InsertDS2.AddDataParameter("datum_beginn", "201101010000")
                InsertDS2.AddDataParameter("tarif_id", 1)
                InsertDS2.AddDataParameter("gruppe", 10)
                InsertDS2.AddDataParameter("ebb_id", EbbID)
                InsertDS2.AddDataParameter("zaehl_ja", "J")
                InsertDS2.AddDataParameter("konstante", 1)
                InsertDS2.AddDataParameter("zaehl_me_ja", "J")
                InsertDS2.AddDataParameter("netzebene", 0)
                InsertDS2.AddDataParameter("netzverlustebene", 0)
                InsertDS2.AddDataParameter("wetterabhaengig", 0)
                InsertDS2.AddDataParameter("manuelleEndeEingabe", 0)
                InsertDS2.AddDataParameter("issummenzaehler", 0)
                InsertDS2.PerformInsert()
                ' The id returned here is used as the new meter's key by the three consumption
                ' calls and by the update below.
                zaehlerId = FMCommon.GetMaxAutoIDFromTable(ds, "t_em_zaehler", "zaehler_id")
                'Verbrauch einfügen
                InsertVerbrauchMagValdeTo(ds, EbbID, zaehlerId, "201101010000", "201112310000", "2011", ZKSpitze2011, ZK2011)
                InsertVerbrauchMagValdeTo(ds, EbbID, zaehlerId, "201201010000", "201212310000", "2012", ZKSpitze2012, ZK2012)
                InsertVerbrauchMagValdeTo(ds, EbbID, zaehlerId, "201301010000", "201312310000", "2013", ZKSpitze2013, ZK2013)
                ' datum_lverbrauch has to stay equal to the zeit_bis of the last
                ' InsertVerbrauchMagValdeTo call above.
                strQuery = "Update t_em_zaehler set datum_lverbrauch='201312310000' where zaehler_id=" & zaehlerId
                ds.ExcecuteNonQuery(strQuery)


            Next

            ' The deletes and all inserts become permanent only here, after every row has been
            ' processed. The collected notes are shown after the commit.
            ds.CommitTransaction()
            If strProtokoll <> String.Empty Then
                FMCommon.ShowMeldungsFenster(strProtokoll, 800, 600, "Meldungen")
            End If
            MsgBox("Durch")

        Catch ex As Exception
            ' Rolling back also undoes the five deletes at the start, so the earlier data survives
            ' a failed run.
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Energiemanagement), "Fehler " & vbCrLf & ex.Message, ex)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Writes one T_EM_VERBRAUCH head for a year and two T_EM_VERBRAUCH_DETAIL positions linked to
    ''' it by vb_id. Position 10 carries the quantity Menge, and position 20 carries Kosten as its
    ''' menge with a preis of 1. The function sets no return value, and its callers ignore it.
    ''' </summary>
    Public Shared Function InsertVerbrauchMagValdeTo(ByVal ds As TORTERIODataSource, ByVal EbbID As Integer, ByVal ZaehlerID As Integer, ByVal tVon As String, ByVal tBis As String, ByVal Jahr As String, ByVal Kosten As Double, ByVal Menge As Double)
        Try
            'InsertVerbrauch
            Dim insertDsVerbrauchHead As New InsertUpateManager(ds, "T_EM_VERBRAUCH")
            insertDsVerbrauchHead.AddDataParameter("versorger_id", 30)
            insertDsVerbrauchHead.AddDataParameter("ebb_id", EbbID)
            insertDsVerbrauchHead.AddDataParameter("zaehler_id", ZaehlerID)
            insertDsVerbrauchHead.AddDataParameter("tarif_id", 1)
            insertDsVerbrauchHead.AddDataParameter("zeit_von", tVon)
            insertDsVerbrauchHead.AddDataParameter("zeit_bis", tBis)
            ' Kosten is stored both as gross and as net amount; Menge goes to gmeh.
            insertDsVerbrauchHead.AddDataParameter("gmko", Kosten)
            insertDsVerbrauchHead.AddDataParameter("gmkonetto", Kosten)
            insertDsVerbrauchHead.AddDataParameter("gmeh", Menge)
            insertDsVerbrauchHead.AddDataParameter("jahr", Jahr)
            ' Jahr is converted implicitly, and Jahr + 1 adds numerically. The day count is
            ' therefore 366 for a leap year and 365 otherwise, whatever tVon and tBis hold.
            Dim von As Date = New Date(Jahr, 1, 1)
            Dim bis As Date = New Date(Jahr + 1, 1, 1)
            insertDsVerbrauchHead.AddDataParameter("tage", DateDiff(DateInterval.Day, von, bis))
            ' The current user's id is recorded on the head row and on both detail rows.
            insertDsVerbrauchHead.AddDataParameter("uid", DRARALIOSecurityProvider.CurrentUser.ID)
            insertDsVerbrauchHead.AddDataParameter("Anmerkung", "autom. Anlage")
            insertDsVerbrauchHead.PerformInsert()

            ' Has to be read right after the head insert and before the detail inserts, since both
            ' detail rows reference this vb_id.
            Dim vbid As Integer = FMCommon.GetMaxAutoIDFromTable(ds, "t_em_verbrauch", "vb_id")

            'InsertverbrauchDetail
            Dim insertDsVerbrauchPoskWerk As New InsertUpateManager(ds, "T_EM_VERBRAUCH_DETAIL")
            insertDsVerbrauchPoskWerk.AddDataParameter("vb_id", vbid)
            insertDsVerbrauchPoskWerk.AddDataParameter("ebb_id", EbbID)
            ' Quantity position: vmenge 1, with menge and menge_E set to Menge and all prices 0.
            insertDsVerbrauchPoskWerk.AddDataParameter("posnr", 10)
            insertDsVerbrauchPoskWerk.AddDataParameter("artikel_id", 7)
            insertDsVerbrauchPoskWerk.AddDataParameter("versorger_id", 30)
            insertDsVerbrauchPoskWerk.AddDataParameter("tarif_id", 1)
            insertDsVerbrauchPoskWerk.AddDataParameter("zaehler_id", ZaehlerID)
            insertDsVerbrauchPoskWerk.AddDataParameter("zeit_von", tVon)
            insertDsVerbrauchPoskWerk.AddDataParameter("zeit_bis", tBis)
            insertDsVerbrauchPoskWerk.AddDataParameter("vmenge", 1)
            insertDsVerbrauchPoskWerk.AddDataParameter("menge_E", Menge)
            insertDsVerbrauchPoskWerk.AddDataParameter("menge_A", 0)
            insertDsVerbrauchPoskWerk.AddDataParameter("menge", Menge)
            insertDsVerbrauchPoskWerk.AddDataParameter("preis", 0)
            insertDsVerbrauchPoskWerk.AddDataParameter("preis_E", 0)
            insertDsVerbrauchPoskWerk.AddDataParameter("preis_A", 0)
            insertDsVerbrauchPoskWerk.AddDataParameter("uid", DRARALIOSecurityProvider.CurrentUser.ID)
            insertDsVerbrauchPoskWerk.AddDataParameter("datum_erfassung", Now)
            insertDsVerbrauchPoskWerk.AddDataParameter("mefaktor", 1)
            insertDsVerbrauchPoskWerk.AddDataParameter("menge_ve", 0)

            insertDsVerbrauchPoskWerk.PerformInsert()


            Dim insertDsVerbrauchPoskWerkpreis As New InsertUpateManager(ds, "T_EM_VERBRAUCH_DETAIL")
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("vb_id", vbid)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("ebb_id", EbbID)
            ' Cost position: vmenge 0 and preis 1 with menge set to Kosten, so menge times preis
            ' equals Kosten.
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("posnr", 20)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("artikel_id", 264)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("versorger_id", 30)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("tarif_id", 1)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("zaehler_id", ZaehlerID)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("zeit_von", tVon)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("zeit_bis", tBis)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("vmenge", 0)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("menge", Kosten)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("menge_E", 0)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("menge_A", 0)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("preis", 1)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("preis_E", 0)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("preis_A", 0)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("uid", DRARALIOSecurityProvider.CurrentUser.ID)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("datum_erfassung", Now)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("mefaktor", 1)
            insertDsVerbrauchPoskWerkpreis.AddDataParameter("menge_ve", 0)

            insertDsVerbrauchPoskWerkpreis.PerformInsert()


        Catch ex As Exception
            ' The error is only logged. If a later insert fails, the rows already written stay
            ' inside the caller's transaction, and that transaction is still committed.
            LogHandler.ShowError(GetType(Energiemanagement), "Fehler beim Einfügen " & vbCrLf & ex.Message, ex)
            Exit Function
        End Try

    End Function


#End Region

#Region "DRARALIO__Datenimport RSE"
    ''' <summary>
    ''' Reads the "Haupt" sheet of the same fixed workbook and copies column 11 (RSE) onto the meter
    ''' whose zaehler_nr equals column 7. No transaction is used, so each update stands on its own.
    ''' </summary>
    Public Shared Sub DatenRSEMagValdeTo(ByVal ds As TORTERIODataSource)
        Dim Excel As Object = Nothing
        Try
            Dim strProtokoll As String = ""
            Dim filename As String = "C:\Temp\Zaehlerstand.xls"
            Dim dt As DataTable

            Excel = CreateObject("Excel.Application")
            Excel.Visible = True
            Dim wb As Object = Excel.Workbooks.Open(filename)

            ' The used range is copied into an array before Excel quits, and the loop reads only
            ' that array.
            Dim MyValues As Array = wb.Worksheets("Haupt").UsedRange.Value

            ' Excel is closed here on the normal path. The Catch block quits it again if an error
            ' occurs.
            Excel.Quit()
            ' Row 1 is the header; the loop reads every row after it up to the last used row.
            For i = 2 To MyValues.GetUpperBound(0)
                'Daten prüfen
                If MyValues(i, 11) IsNot Nothing Then
                    ' A row is processed only when both the RSE column and the meter column have a
                    ' value.
                    If MyValues(i, 7) IsNot Nothing Then
                        Dim strQueryZaehler As String = ""
                        Dim RSE As String = MyValues(i, 11).ToString
                        Dim ZaehlerText As String = MyValues(i, 7).ToString
                        ' An RSE made only of spaces counts as empty, and the row is skipped.
                        If Not (RSE.TrimEnd(" ") = String.Empty) Then
                            strQueryZaehler = "select * from t_em_zaehler where zaehler_nr='" & ZaehlerText.Replace("'", "''") & "'" & vbCrLf
                            dt = ds.RunQuery(strQueryZaehler)
                            ' Only a single matching meter is updated. Zero matches and several
                            ' matches both fall to the Else branch and are logged.
                            If dt.Rows.Count = 1 Then
                                'Zähler gefunden
                                Dim strQueryUpdate As String = "update t_em_zaehler" & vbCrLf
                                strQueryUpdate += "set RSE='" & RSE.Replace("'", "''") & "'" & vbCrLf

                                strQueryUpdate += "where zaehler_id=" & dt.Rows(0)("zaehler_id") & vbCrLf
                                ' A meter that has an end date is matched but left unchanged, and
                                ' nothing is logged for it.
                                strQueryUpdate += "and (datum_ende is null or len(datum_ende) = 0)" & vbCrLf
                                ds.ExcecuteNonQuery(strQueryUpdate)
                            Else
                                strProtokoll += "Zählername gibt es öfters (" & ZaehlerText & "). RSE kann nicht gesetzt werden" & vbCrLf
                            End If
                        End If

                    End If
                End If
            Next i

            If strProtokoll <> String.Empty Then
                FMCommon.ShowMeldungsFenster(strProtokoll, 800, 600, "Logging")
            End If
            MsgBox("durch")

        Catch ex As Exception
            LogHandler.ShowError(GetType(Energiemanagement), "Fehler " & vbCrLf & ex.Message, ex)
            If Excel IsNot Nothing Then Excel.Quit()
            Exit Sub
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' For each meter with no datum_beginn, copies the zeit_von of its earliest consumption record
    ''' and sets AutoDatumBeginn to 1. Meters without any consumption are listed in the log, and
    ''' each update is written on its own, without a transaction.
    ''' </summary>
    Public Shared Sub DRARALIO_UpdateZaehlerBeginndatum(ByVal ds As TORTERIODataSource)

        Try
            Dim strProtokoll As String = ""
            Dim strQuery As String = ""
            strQuery += "select zae.ZAEHLER_ID,ZAEHLER_NAME,*" & vbCrLf
            strQuery += " from t_em_zaehler zae" & vbCrLf
            strQuery += " where zae.DATUM_BEGINN is null or len(zae.DATUM_BEGINN) = 0" & vbCrLf

            Dim dt As DataTable = ds.RunQuery(strQuery)
            For Each dr As DataRow In dt.Rows
                Dim StrAbfrageVerbrauch As String = "select * from T_EM_VERBRAUCH " & vbCrLf
                StrAbfrageVerbrauch += "where ZAEHLER_ID=" & dr("zaehler_id") & vbCrLf
                ' Sorting by ZEIT_VON makes row 0 the earliest record, which is the one used
                ' below.
                StrAbfrageVerbrauch += "order by ZEIT_VON"

                Dim vbDT As DataTable = ds.RunQuery(StrAbfrageVerbrauch)
                If vbDT.Rows.Count = 0 Then
                    strProtokoll += ("Zum Zähler (EBB_ID:" & dr("ebb_id") & " // Zaehlername:" & dr("zaehler_name") & " // Zählerid:" & dr("zaehler_id") & ") gibt es keinen Verbrauch") & vbCrLf

                Else
                    Dim ersterVerbrauch As DataRow = vbDT.Rows(0)

                    Dim updateDs As New InsertUpateManager(ds, "t_em_zaehler")
                    ' AutoDatumBeginn = 1 marks the start dates filled in by this routine.
                    updateDs.AddDataParameter("AutoDatumBeginn", 1)
                    updateDs.AddDataParameter("datum_beginn", ersterVerbrauch("zeit_von"))
                    ' The consumption row's zaehler_id equals the meter id from the outer query,
                    ' because the records were selected by that id.
                    updateDs.AddWhereParameter("zaehler_id", ersterVerbrauch("zaehler_id"))
                    updateDs.PerformUpdate()

                End If
            Next

            If strProtokoll <> String.Empty Then
                FMCommon.ShowMeldungsFenster(strProtokoll, 800, 600, "Logging")
            End If
            MsgBox("durch")


        Catch ex As Exception
            LogHandler.ShowError(GetType(Energiemanagement), "Fehler " & vbCrLf & ex.Message, ex)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' In one transaction, it removes earlier automatic HGT copies, restores each site's original
    ''' address, builds an address-station key for every site, copies HGT rows to that key when it
    ''' does not exist yet, and points the site at the key. Because the first two steps undo a
    ''' previous run, the routine can be repeated.
    ''' </summary>
    Public Shared Sub DRARALIO_UpdateInsertHGTs(ByVal ds As XMLStructure.TORTERIODataSource)
        Try
            ds.BeginTransaction()
            Dim strProtokoll As String = ""

            ' Deleting the rows created by an earlier run first means a repeat run starts from the
            ' original HGT rows alone.
            Dim strQuery As String = "delete from t_em_hgt where automAnlage=1"
            ds.ExcecuteNonQuery(strQuery)

            ' Restoring the original address keeps keys from growing on a rerun. Address "A" with
            ' station 5 stays "A-5" and does not become "A-5-5".
            strQuery = "update t_em_ebb set adrhg=ADRHG_Original"
            ds.ExcecuteNonQuery(strQuery)
            strQuery = "select * from t_em_ebb"
            Dim vergldt As DataTable = ds.RunQuery(strQuery)
            For Each vergldr As DataRow In vergldt.Rows
                ' Address "A" and station 5 give the key "A-5".
                Dim neueADR_HG As String = vergldr("ADRHG") & "-" & vergldr("hgt_station")
                Dim strSqlPrüfe As String = "select * from t_em_hgt where ADRHG='" & neueADR_HG.Replace("'", "''") & "'"
                Dim prüfedt As DataTable = ds.RunQuery(strSqlPrüfe)

                ' Rows are copied only when the key is missing. A second site with the same key
                ' finds the copies made for the first site and copies nothing.
                If prüfedt.Rows.Count = 0 Then
                    strProtokoll += "Adresse-Station nicht vorhanden " & neueADR_HG & vbCrLf
                    ' The source is every HGT row of the plain address. With three yearly rows for
                    ' "A", three rows for "A-5" are created, all with automAnlage = 1.
                    Dim strQueryHGT As String = "select * from t_em_hgt where ADRHG='" & vergldr("ADRHG").ToString.Replace("'", "''") & "'"
                    Dim hgtdt As DataTable = ds.RunQuery(strQueryHGT)
                    For Each hgtdr As DataRow In hgtdt.Rows
                        Dim insertHGT As New InsertUpateManager(ds, "T_EM_HGT")
                        insertHGT.AddDataParameter("ADRHG", neueADR_HG)
                        insertHGT.AddDataParameter("Seehöhe", hgtdr("Seehöhe").ToString)
                        insertHGT.AddDataParameter("ort", hgtdr("ort").ToString)
                        insertHGT.AddDataParameter("hgt", hgtdr("hgt"))
                        insertHGT.AddDataParameter("htz", hgtdr("htz"))
                        insertHGT.AddDataParameter("jahr", hgtdr("jahr"))
                        insertHGT.AddDataParameter("jan", hgtdr("jan"))
                        insertHGT.AddDataParameter("feb", hgtdr("feb"))
                        insertHGT.AddDataParameter("mar", hgtdr("mar"))
                        insertHGT.AddDataParameter("apr", hgtdr("apr"))
                        insertHGT.AddDataParameter("mai", hgtdr("mai"))
                        insertHGT.AddDataParameter("jun", hgtdr("jun"))
                        insertHGT.AddDataParameter("jul", hgtdr("jul"))
                        insertHGT.AddDataParameter("aug", hgtdr("aug"))
                        insertHGT.AddDataParameter("sep", hgtdr("sep"))
                        insertHGT.AddDataParameter("okt", hgtdr("okt"))
                        insertHGT.AddDataParameter("nov", hgtdr("nov"))
                        insertHGT.AddDataParameter("dez", hgtdr("dez"))
                        insertHGT.AddDataParameter("summe", hgtdr("summe"))
                        insertHGT.AddDataParameter("bundesland", hgtdr("bundesland").ToString)
                        insertHGT.AddDataParameter("bezirk", hgtdr("bezirk").ToString)
                        insertHGT.AddDataParameter("externalSource", hgtdr("externalSource").ToString)
                        insertHGT.AddDataParameter("automAnlage", 1)
                        insertHGT.PerformInsert()

                        strProtokoll += "Adresse-Station hinzugefügt jahr='" & hgtdr("Jahr").ToString & "'" & vbCrLf
                    Next
                End If

                'Update t_em_ebb
                Dim updateebbds As New InsertUpateManager(ds, "t_em_ebb")
                ' The site is pointed at the new key even when no HGT rows existed to copy for it.
                updateebbds.AddDataParameter("adrhg", neueADR_HG)

                updateebbds.AddWhereParameter("ebb_id", vergldr("ebb_id"))
                updateebbds.PerformUpdate()
                strProtokoll += "t_em_ebb aktualisiert: EBBID=" & vergldr("ebb_id").ToString & vbCrLf

            Next

            ' All deletes, copies and site updates become permanent together here.
            ds.CommitTransaction()
            If strProtokoll <> String.Empty Then
                FMCommon.ShowMeldungsFenster(strProtokoll, 800, 600, "Logging")
            End If
            MsgBox("durch")

        Catch ex As Exception
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Energiemanagement), "Fehler " & vbCrLf & ex.Message, ex)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' In one transaction, renames address-station keys in t_em_hgt and t_em_ebb to the station's
    ''' short name and code, with the old address kept in parentheses. For a key without a station
    ''' part, it first appends the station of a site that uses that address, then renames the same
    ''' way.
    ''' </summary>
    Public Shared Sub DRARALIO_UpddateHGTBezeichnung(ByVal ds As TORTERIODataSource)
        Try

            ds.BeginTransaction()
            Dim strProtokoll As String = ""
            Dim strquery As String = "select * from __HGT_Stationsliste"

            Dim stationslistedt As DataTable = ds.RunQuery(strquery)
            Dim StationSuchliste As New Dictionary(Of Integer, String)
            For Each stationlistedr As DataRow In stationslistedt.Rows
                ' Dictionary.Add throws on a duplicate stationcode, which rolls back the whole
                ' run. The key is converted to Integer.
                StationSuchliste.Add(stationlistedr("stationcode"), stationlistedr("Kurzname").ToString)
            Next

            ' The distinct keys are read once, before any update, so keys renamed in this run are
            ' not visited again.
            strquery = "select distinct adrhg from t_em_hgt"
            Dim dtADRHG As DataTable = ds.RunQuery(strquery)
            For Each dr As DataRow In dtADRHG.Rows
                If Not dr("adrhg").ToString = String.Empty Then
                    ' Only the first two parts of the split are used. "B-Str-5" yields "B" and
                    ' "Str" and is therefore logged as a non-numeric code.
                    Dim ADRHG() As String = dr("adrhg").ToString.Split("-")
                    If ADRHG.Length > 1 Then
                        ' ContainsKey receives the text part converted to Integer, so "05" finds
                        ' station 5.
                        If IsNumeric(ADRHG(1)) Then
                            If StationSuchliste.ContainsKey(ADRHG(1)) Then
                                Dim neueStationBeschreibung As String = StationSuchliste(ADRHG(1))
                                neueStationBeschreibung = neueStationBeschreibung & "-" & ADRHG(1)
                                ' With short name "X" for station 5, key "A-5" becomes "X-5"
                                ' followed by the old address "A" in parentheses. On a later run
                                ' that text splits into a second part that is not numeric, so the
                                ' renamed key is only logged.
                                neueStationBeschreibung = neueStationBeschreibung & " (bis 2017 " & ADRHG(0) & ")"
                                ' The hgt rows and the site rows are both renamed from the same
                                ' old key, so sites keep pointing at matching HGT rows.
                                Dim strupdate As String = "update t_em_hgt set adrhg='" & neueStationBeschreibung.Replace("'", "''") & "' where adrhg='" & dr("adrhg").ToString.Replace("'", "''") & "'"
                                ds.ExcecuteNonQuery(strupdate)
                                strupdate = "update t_em_ebb set adrhg='" & neueStationBeschreibung.Replace("'", "''") & "' where adrhg='" & dr("adrhg").ToString.Replace("'", "''") & "'"
                                ds.ExcecuteNonQuery(strupdate)
                                strProtokoll += "Änderung von " & dr("adrhg").ToString & " auf " & neueStationBeschreibung & vbCrLf

                            Else
                                strProtokoll += "Code wurde nicht gefunden " & ADRHG(1) & vbCrLf

                            End If
                        Else

                            strProtokoll += "Code ist keine Zahl " & dr("adrhg").ToString & vbCrLf
                        End If
                    Else
                        'Adresse ohne Station
                        strProtokoll += "Adresse ohne Code " & dr("adrhg").ToString & vbCrLf
                        ' This branch handles an address with no "-" station part. The station is
                        ' looked up from the first site that uses this address.
                        strquery = "select * from t_em_ebb where adrhg='" & dr("adrhg").ToString.Replace("'", "''") & "'"
                        ' When no site carries this address, the station stays empty and the
                        ' address is reported below. A null HGT_Station fails the conversion to
                        ' String and rolls back the whole run.
                        Dim dtStation As DataTable = ds.RunQuery(strquery)
                        Dim hgtstationstring As String = ""
                        If dtStation.Rows.Count > 0 Then hgtstationstring = dtStation.Rows(0)("HGT_Station")
                        If Not hgtstationstring = String.Empty Then
                            'ADRHG ergänzen
                            Dim neuadrhgstationString As String = dr("adrhg") & "-" & hgtstationstring
                            strProtokoll += "Neuer Code " & neuadrhgstationString & vbCrLf
                            ADRHG = neuadrhgstationString.Split("-")
                            If StationSuchliste.ContainsKey(ADRHG(1)) Then
                                Dim neueStationBeschreibung As String = StationSuchliste(ADRHG(1))
                                neueStationBeschreibung = neueStationBeschreibung & "-" & ADRHG(1)
                                neueStationBeschreibung = neueStationBeschreibung & " (bis 2017 " & ADRHG(0) & ")"
                                ' The WHERE clause uses the plain address read from the table, so
                                ' rows stored under "A" are renamed directly to the station
                                ' description.
                                Dim strupdate As String = "update t_em_hgt set adrhg='" & neueStationBeschreibung.Replace("'", "''") & "' where adrhg='" & dr("adrhg").ToString.Replace("'", "''") & "'"
                                ds.ExcecuteNonQuery(strupdate)
                                strupdate = "update t_em_ebb set adrhg='" & neueStationBeschreibung.Replace("'", "''") & "' where adrhg='" & dr("adrhg").ToString.Replace("'", "''") & "'"
                                ds.ExcecuteNonQuery(strupdate)
                                strProtokoll += "Änderung von " & dr("adrhg").ToString & " auf " & neueStationBeschreibung & vbCrLf

                            Else
                                strProtokoll += "neue Code wurde nicht gefunden " & ADRHG(1) & vbCrLf

                            End If

                        Else
                            strProtokoll += "in der T_EM_EBB gibt es keinen passenden Stationseintrag " & vbCrLf
                        End If

                    End If
                End If
            Next

            ' All renames become permanent together only after every key has been processed.
            ds.CommitTransaction()
            If strProtokoll <> String.Empty Then
                FMCommon.ShowMeldungsFenster(strProtokoll, 800, 600, "Logging")
            End If
            MsgBox("durch")

        Catch ex As Exception
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Energiemanagement), "Fehler " & vbCrLf & ex.Message, ex)
            Exit Sub
        End Try
    End Sub


End Class
