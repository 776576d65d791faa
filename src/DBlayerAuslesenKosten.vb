' Reads cost, quantity and area figures for one property ID across energy, waste, process
' documents, projects, invoices, orders and rentals by composing SQL text and running it through
' the TORTERIODataSource passed to each Shared method. Every caller-supplied value placed inside a
' quoted literal goes through SqlWert first. The query runs via RunQuery or GetFirstRow. Any
' exception is logged through LogHandler.ShowError and turned into Nothing or 0, so callers must
' check for those instead of catching. The single-year methods can append a "Summe" total row when
' ShowSumme is set, while the ...Summe variants group by year over an inclusive range.
' GetPreisVermietet evaluates the table returned by GetM2ArealByLiegID, reading its mietername,
' preis, arealflaeche and preistyp columns.
Imports System.Data
Imports System.Data.SqlClient
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports RKVView.BLL


Public Class DBlayerAuslesenKosten

    Private m_ds As TORTERIODataSource

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal, e.g. O'Neil
    ''' becomes O''Neil. Nothing is passed through, and VB's &amp; then concatenates it as an empty
    ''' string.
    ''' </summary>
    Private Shared Function SqlWert(value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

#Region "Energiemanagement"
    ''' <summary>
    ''' Groups the main-meter consumption of one property and year by tariff group, summing GMKO as
    ''' SumKosten and GMEH as SumMenge. Because the condition on zae sits in the WHERE clause, rows
    ''' without a matching meter drop out even though T_EM_ZAEHLER is left-joined.
    ''' </summary>
    Public Shared Function GetEnergiemanagement(ds As TORTERIODataSource, ShowSumme As Boolean, liegid As String, jahr As String) As DataTable
        Try
            Dim SQL As String = ""
            SQL += "select" & vbCrLf
            SQL += "grp.tarifgruppe,jahr" & vbCrLf
            SQL += ",sum(verb.GMKO) as SumKosten,sum(verb.GMEH) as SumMenge" & vbCrLf
            SQL += "from T_EM_VERBRAUCH verb" & vbCrLf
            SQL += "left join T_EM_TARIF tarif on tarif.TARIF_ID = verb.TARIF_ID" & vbCrLf
            SQL += "left join T_EM_ZAEHLER zae on zae.ZAEHLER_ID = verb.ZAEHLER_ID" & vbCrLf
            SQL += "left join T_EM_TARIF_GRUPPE grp on grp.tgru_id = tarif.GRUPPE" & vbCrLf
            ' The property is resolved through t_em_ebb: only consumption rows whose ebb_id
            ' belongs to an ebb with this LIEGID are counted.
            SQL += "where verb.ebb_id in (select ebb_id from t_em_ebb where LIEGID='" & SqlWert(liegid) & "')" & vbCrLf
            SQL += "and zae.ZAEHL_ME_JA='J'" & vbCrLf ' nur Hauptzähler
            SQL += "and verb.JAHR='" & SqlWert(jahr) & "'" & vbCrLf
            SQL += "group by grp.tarifgruppe,jahr" & vbCrLf

            Dim dt As DataTable = ds.RunQuery(SQL)

            ' Totals are built in .NET from the grouped rows, e.g. groups 100/50 and 200/70 give a
            ' Summe row of 300/120. Column lookups like "sumkosten" find SumKosten because DataRow
            ' name lookup ignores case. A DBNull sum cannot be added to a Double, so it throws and
            ' the method returns Nothing.
            If ShowSumme Then
                Dim Summe1 As Double = 0
                Dim Summe2 As Double = 0
                For Each row As DataRow In dt.Rows
                    Summe1 += row("sumkosten")
                    Summe2 += row("Summenge")
                Next
                ' The total row is appended after the grouped rows, so it comes last. Its jahr
                ' column stays DBNull.
                Dim dr2 As DataRow = dt.NewRow()
                dr2("Tarifgruppe") = "Summe"
                dr2("sumkosten") = Summe1
                dr2("sumMenge") = Summe2
                dt.Rows.Add(dr2)
            End If

            Return dt
        Catch ex As Exception
            ' The caller receives Nothing rather than the exception, which is the same result it
            ' would get for a failed connection or a bad column name.
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Energie)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filters as GetEnergiemanagement but groups only by year over an inclusive
    ''' range, e.g. JahrVon '2019' and JahrBis '2021' give up to three rows, one each for 2019, 2020
    ''' and 2021. No total row is added here.
    ''' </summary>
    Public Shared Function GetEnergiemanagementSumme(ds As TORTERIODataSource, liegid As String, JahrVon As String, JahrBis As String) As DataTable
        Try
            Dim SQL As String = ""
            SQL += "select" & vbCrLf
            SQL += "jahr" & vbCrLf
            SQL += ",sum(verb.GMKO) as SumKosten,sum(verb.GMEH) as SumMenge" & vbCrLf
            SQL += "from T_EM_VERBRAUCH verb" & vbCrLf
            SQL += "left join T_EM_TARIF tarif on tarif.TARIF_ID = verb.TARIF_ID" & vbCrLf
            SQL += "left join T_EM_ZAEHLER zae on zae.ZAEHLER_ID = verb.ZAEHLER_ID" & vbCrLf
            SQL += "left join T_EM_TARIF_GRUPPE grp on grp.tgru_id = tarif.GRUPPE" & vbCrLf
            SQL += "where verb.ebb_id in (select ebb_id from t_em_ebb where LIEGID='" & SqlWert(liegid) & "')" & vbCrLf
            SQL += "and zae.ZAEHL_ME_JA='J'" & vbCrLf ' nur Hauptzähler
            SQL += "and verb.JAHR >='" & SqlWert(JahrVon) & "' and verb.jahr <='" & SqlWert(JahrBis) & "'" & vbCrLf
            SQL += "group by jahr" & vbCrLf

            Return ds.RunQuery(SQL)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Energie)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Groups main-meter consumption by energy carrier: EN_ART and the name come from T_EM_ENERGIE,
    ''' reached through the meter's ENERGIETRAEGER. The Summe label therefore goes into the name
    ''' column.
    ''' </summary>
    Public Shared Function GetEnergiemanagementNachArt(ds As TORTERIODataSource, ShowSumme As Boolean, liegid As String, jahr As String) As DataTable
        Try
            Dim SQL As String = "select" & vbCrLf
            SQL += "en_art,energie.name,jahr" & vbCrLf
            SQL += ",sum(verb.GMKO) as SumKosten,sum(verb.GMEH) as SumMenge" & vbCrLf
            SQL += "from T_EM_VERBRAUCH verb" & vbCrLf
            SQL += "left join T_EM_TARIF tarif on tarif.TARIF_ID = verb.TARIF_ID" & vbCrLf
            SQL += "left join T_EM_ZAEHLER zae on zae.ZAEHLER_ID = verb.ZAEHLER_ID" & vbCrLf
            SQL += "left join T_EM_TARIF_GRUPPE grp on grp.tgru_id = tarif.GRUPPE" & vbCrLf
            SQL += "left join T_EM_ENERGIE energie on energie.ENT_ID = zae.ENERGIETRAEGER" & vbCrLf
            SQL += "where verb.ebb_id in (select ebb_id from t_em_ebb where LIEGID='" & SqlWert(liegid) & "')" & vbCrLf
            SQL += "and zae.ZAEHL_ME_JA='J'" & vbCrLf ' nur Hauptzähler
            SQL += "and verb.JAHR='" & SqlWert(jahr) & "'" & vbCrLf
            SQL += "group by EN_ART,energie.name,jahr" & vbCrLf

            Dim dt As DataTable = ds.RunQuery(SQL)

            If ShowSumme Then
                Dim Summe1 As Double = 0
                Dim Summe2 As Double = 0
                For Each row As DataRow In dt.Rows
                    Summe1 += row("sumkosten")
                    Summe2 += row("Summenge")
                Next
                Dim dr2 As DataRow = dt.NewRow()
                dr2("name") = "Summe"
                dr2("sumkosten") = Summe1
                dr2("sumMenge") = Summe2
                dt.Rows.Add(dr2)
            End If

            Return dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Energie nach Art)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Abfallmanagement"


    ''' <summary>
    ''' Sums waste weights, prices, revenues and costs of one property and year per material group.
    ''' The property matches any RKV_ID whose first six characters equal liegid, so a liegid of
    ''' another length matches nothing.
    ''' </summary>
    Public Shared Function GetAbfallmanagement(ds As TORTERIODataSource, ShowSumme As Boolean, liegid As String, jahr As String) As DataTable
        Try
            Dim SQL As String = "select " & vbCrLf
            SQL += "sum(gewicht) as gewicht,sum(einzelpreis) as einzelpreis,sum(erloes) as erloes,sum(nebenkosten) as nebenkosten,sum(kosten) as kosten," & vbCrLf
            SQL += "grp.Gruppenname,grp.Kurzzeichen" & vbCrLf
            SQL += " from T_ABM_Zuw azuw" & vbCrLf
            SQL += "left join T_ABM_Abfallarten  abm on abm.id = azuw.AbfallartID" & vbCrLf
            SQL += "left join T_ABM_Stoffgruppen grp on grp.id = abm.GrpID" & vbCrLf
            SQL += "where left(RKV_ID,6) = '" & SqlWert(liegid) & "'" & vbCrLf
            SQL += "and jahr='" & SqlWert(jahr) & "'" & vbCrLf
            SQL += "group by grp.Gruppenname,grp.Kurzzeichen" & vbCrLf

            Dim dt As DataTable = ds.RunQuery(SQL)

            ' Five separate running totals mirror the five summed columns. The label goes into
            ' gruppenname while Kurzzeichen stays DBNull. A group whose SQL sum is NULL makes the
            ' addition throw, and the method returns Nothing.
            If ShowSumme Then
                Dim Summe1 As Double = 0
                Dim Summe2 As Double = 0
                Dim Summe3 As Double = 0
                Dim Summe4 As Double = 0
                Dim Summe5 As Double = 0
                For Each row As DataRow In dt.Rows
                    Summe1 += row("gewicht")
                    Summe2 += row("einzelpreis")
                    Summe3 += row("erloes")
                    Summe4 += row("nebenkosten")
                    Summe5 += row("kosten")
                Next
                Dim dr2 As DataRow = dt.NewRow()
                dr2("gruppenname") = "Summe"
                dr2("gewicht") = Summe1
                dr2("einzelpreis") = Summe2
                dr2("erloes") = Summe3
                dr2("nebenkosten") = Summe4
                dr2("kosten") = Summe5
                dt.Rows.Add(dr2)
            End If

            Return dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Abfall)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same property filter as GetAbfallmanagement but with one row per year between
    ''' JahrVon and JahrBis inclusive, covering all material groups together and without a total
    ''' row.
    ''' </summary>
    Public Shared Function GetAbfallmanagementSumme(ds As TORTERIODataSource, liegid As String, JahrVon As String, JahrBis As String) As DataTable
        Try
            Dim SQL As String = ""
            SQL += "select " & vbCrLf
            SQL += "jahr,sum(gewicht) as gewicht,sum(einzelpreis) as einzelpreis,sum(erloes) as erloes,sum(nebenkosten) as nebenkosten,sum(kosten) as kosten" & vbCrLf
            SQL += " from T_ABM_Zuw azuw" & vbCrLf
            SQL += "left join T_ABM_Abfallarten  abm on abm.id = azuw.AbfallartID" & vbCrLf
            SQL += "left join T_ABM_Stoffgruppen grp on grp.id = abm.GrpID" & vbCrLf
            SQL += "where left(RKV_ID,6) = '" & SqlWert(liegid) & "'" & vbCrLf
            SQL += "and jahr>='" & SqlWert(JahrVon) & "' and jahr <='" & SqlWert(JahrBis) & "'" & vbCrLf
            SQL += "group by azuw.jahr" & vbCrLf

            Return ds.RunQuery(SQL)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(AbfallSumme)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Splits the waste sums by material group and by buyer. isnull labels rows without a buyer as
    ''' 'kein Abnehmer', and grouping on abn.Name keeps those rows together as one NULL group per
    ''' material group.
    ''' </summary>
    Public Shared Function GetAbfallmanagementNachAbnehmer(ds As TORTERIODataSource, ShowSumme As Boolean, liegid As String, jahr As String) As DataTable
        Try
            Dim SQL As String = " select " & vbCrLf
            SQL += "			sum(gewicht) as gewicht,sum(erloes) as erloes,sum(nebenkosten) as nebenkosten,sum(kosten) as kosten," & vbCrLf
            SQL += "			grp.Gruppenname,grp.Kurzzeichen,isnull(abn.Name,'kein Abnehmer') as Abnehmername" & vbCrLf
            SQL += "			 from T_ABM_Zuw azuw" & vbCrLf
            SQL += "			left join T_ABM_Abfallarten  abm on abm.id = azuw.AbfallartID" & vbCrLf
            SQL += "			left join T_ABM_Stoffgruppen grp on grp.id = abm.GrpID" & vbCrLf
            SQL += "			left join T_ABM_Abnehmer abn on abn.id = azuw.AbnehmerId" & vbCrLf
            SQL += "			where left(RKV_ID,6) = '" & SqlWert(liegid) & "'" & vbCrLf
            SQL += "			and jahr='" & SqlWert(jahr) & "'" & vbCrLf
            SQL += "			group by grp.Gruppenname,grp.Kurzzeichen,abn.Name" & vbCrLf

            Dim dt As DataTable = ds.RunQuery(SQL)

            ' This query has no einzelpreis column, so only four totals are kept. The gap in the
            ' Summe numbering mirrors the columns of GetAbfallmanagement.
            If ShowSumme Then
                Dim Summe1 As Double = 0
                Dim Summe3 As Double = 0
                Dim Summe4 As Double = 0
                Dim Summe5 As Double = 0
                For Each row As DataRow In dt.Rows
                    Summe1 += row("gewicht")
                    Summe3 += row("erloes")
                    Summe4 += row("nebenkosten")
                    Summe5 += row("kosten")
                Next
                Dim dr2 As DataRow = dt.NewRow()
                dr2("gruppenname") = "Summe"
                dr2("gewicht") = Summe1
                dr2("erloes") = Summe3
                dr2("nebenkosten") = Summe4
                dr2("kosten") = Summe5
                dt.Rows.Add(dr2)
            End If

            Return dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(AbfallAbnehmer)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Prozessdokumente"

    ''' <summary>
    ''' Sums Auftragswert over all documents whose LaufzeitBis lies after the server's current time
    ''' and that have a contract whose vertragsid equals the document's AutoID. Without GROUP BY the
    ''' aggregate always yields exactly one row, with a NULL sum when nothing matches.
    ''' </summary>
    Public Shared Function GetProzessdokumente(ds As TORTERIODataSource, ShowSumme As Boolean) As DataTable
        Try
            Dim SQL As String = "select " & vbCrLf
            ' The empty Anzeige column exists only to give the total row a text column to hold the
            ' "Summe" label.
            SQL += "'' as Anzeige,sum(Auftragswert) as auftragswert" & vbCrLf
            SQL += "from t_pm_doc pm" & vbCrLf
            SQL += "inner join T_PM_VERTRAG vert on vert.vertragsid = pm.AutoID " & vbCrLf
            SQL += "where pm.LaufzeitBis > getdate()" & vbCrLf

            Dim dt As DataTable = ds.RunQuery(SQL)

            ' With one aggregate row the total simply repeats its value, or is 0 when the sum was
            ' NULL, so the result then has exactly two rows.
            If ShowSumme Then
                Dim Summe1 As Double = 0
                For Each row As DataRow In dt.Rows
                    If IsDBNull(row("auftragswert")) = False Then
                        Summe1 += row("auftragswert")
                    End If
                Next
                Dim dr2 As DataRow = dt.NewRow()
                dr2("Anzeige") = "Summe"
                dr2("auftragswert") = Summe1
                dt.Rows.Add(dr2)
            End If

            Return dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Prozessdokumente)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload above, restricted to documents whose rkvid begins with the
    ''' six-character LiegID.
    ''' </summary>
    Public Shared Function GetProzessdokumente(ds As TORTERIODataSource, ShowSumme As Boolean, LiegID As String) As DataTable
        Try
            Dim SQL As String = "select " & vbCrLf
            SQL += "'' as Anzeige, sum(Auftragswert) as auftragswert" & vbCrLf
            SQL += "from t_pm_doc pm" & vbCrLf
            SQL += "inner join T_PM_VERTRAG vert on vert.vertragsid = pm.AutoID " & vbCrLf
            SQL += "where pm.LaufzeitBis > getdate()" & vbCrLf
            SQL += "and left(rkvid,6) = '" & SqlWert(LiegID) & "'"

            Dim dt As DataTable = ds.RunQuery(SQL)

            If ShowSumme Then
                Dim Summe1 As Double = 0
                For Each row As DataRow In dt.Rows
                    If IsDBNull(row("auftragswert")) = False Then
                        Summe1 += row("auftragswert")
                    End If
                Next
                Dim dr2 As DataRow = dt.NewRow()
                dr2("Anzeige") = "Summe"
                dr2("auftragswert") = Summe1
                dt.Rows.Add(dr2)
            End If

            Return dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Prozessdokumente mit Liegeinschränkung)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "Projektmanagement"
    ''' <summary>
    ''' Works in two queries. It first reads the project numbers stored for the exact rkv_id, then
    ''' sums abg_gesamt in T_BAUP_SAP_PROJEKTE for every projektdefinition ending in one of those
    ''' numbers, within the given year.
    ''' </summary>
    Public Shared Function GetProjektmanagement(ds As TORTERIODataSource, ShowSumme As Boolean, LiegID As String, Jahr As String) As DataTable
        Try
            Dim sqlhelp As String = "select projektnr from T_BAUP_PROJEKTDATEN where rkv_id ='" & SqlWert(LiegID) & "'"
            Dim dthelp As DataTable = ds.RunQuery(sqlhelp)
            ' With no project number the OR list would be empty, so the method returns Nothing
            ' straight away; callers get the same Nothing as on an error.
            If dthelp.Rows.Count > 0 Then
                Dim list As String = "where ("
                For Each dr1 As DataRow In dthelp.Rows
                    ' Each number becomes a suffix match, because the leading % allows any prefix
                    ' before the project number.
                    list &= " projektdefinition like '%" & dr1("projektnr") & "' or "
                Next
                ' Cuts the trailing "or " (three characters). With numbers A and B the clause
                ' becomes: where ( projektdefinition like '%A' or  projektdefinition like '%B' ).
                list = list.Substring(0, list.Length - 3)
                list &= ")"
                Dim SQL As String = "select '' as Anzeige,sum(abg_gesamt) as geskosten from T_BAUP_SAP_PROJEKTE" & vbCrLf
                SQL += list
                ' Only PSP elements whose identifier is exactly ten characters long are summed.
                SQL += " and len(PSP_Element_Identifikation) = 10" & vbCrLf
                SQL += " and jahr='" & SqlWert(Jahr) & "'" & vbCrLf
                Dim dt2 As DataTable = ds.RunQuery(SQL)
                ' As with the other aggregates, the single result row may hold NULL, which the
                ' IsDBNull check turns into a total of 0.
                If ShowSumme Then
                    Dim Summe As Double = 0
                    For Each dr2 As DataRow In dt2.Rows
                        If IsDBNull(dr2("geskosten")) = False Then
                            Summe += dr2("geskosten")
                        End If
                    Next
                    Dim dr3 As DataRow = dt2.NewRow
                    dr3("Anzeige") = "Summe"
                    dr3("geskosten") = Summe
                    dt2.Rows.Add(dr3)
                End If
                Return dt2

            Else
                Return Nothing
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Projektmanagement)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the same suffix-match list as GetProjektmanagement, but returns one row per year in
    ''' the inclusive JahrVon..JahrBis range and no total row. It returns Nothing when the property
    ''' has no project numbers.
    ''' </summary>
    Public Shared Function GetProjektmanagementSumme(ds As TORTERIODataSource, LiegID As String, JahrVon As String, JahrBis As String) As DataTable
        Try
            Dim sqlhelp As String = "select projektnr from T_BAUP_PROJEKTDATEN where rkv_id ='" & SqlWert(LiegID) & "'"
            Dim dthelp As DataTable = ds.RunQuery(sqlhelp)
            If dthelp.Rows.Count > 0 Then
                Dim list As String = "where ("
                For Each dr1 As DataRow In dthelp.Rows
                    list &= " projektdefinition like '%" & dr1("projektnr") & "' or "
                Next
                list = list.Substring(0, list.Length - 3)
                list &= ")"
                Dim SQL As String = ""
                SQL += "select jahr,'' as Anzeige,sum(abg_gesamt) as geskosten from T_BAUP_SAP_PROJEKTE" & vbCrLf
                SQL += list
                SQL += " and len(PSP_Element_Identifikation) = 10" & vbCrLf
                SQL += " and jahr>='" & SqlWert(JahrVon) & "' and jahr <='" & SqlWert(JahrBis) & "'" & vbCrLf
                SQL += " group by jahr" & vbCrLf
                Return ds.RunQuery(SQL)

            Else
                Return Nothing
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Projektmanagement)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Rechnungen"

    ''' <summary>
    ''' Sums Bruttobetrag of the invoices whose LiegID begins with the six-character LiegID
    ''' parameter and whose vorbuchnrjahr equals Jahr. The result is a single aggregate row, plus
    ''' the optional total.
    ''' </summary>
    Public Shared Function GetRechnungen(ds As TORTERIODataSource, ShowSumme As Boolean, LiegID As String, Jahr As String) As DataTable
        Try
            Dim SQL As String = "select " & vbCrLf
            SQL += "'' as Anzeige, sum(Bruttobetrag) as summebrutto" & vbCrLf
            SQL += "from T_RV_RECHNUNGEN" & vbCrLf
            SQL += "where left(LiegID ,6) = '" & SqlWert(LiegID) & "' and vorbuchnrjahr='" & SqlWert(Jahr) & "'" & vbCrLf

            Dim dt As DataTable = ds.RunQuery(SQL)

            If ShowSumme Then
                Dim Summe1 As Double = 0
                For Each row As DataRow In dt.Rows
                    If IsDBNull(row("summebrutto")) = False Then
                        Summe1 += row("summebrutto")
                    End If

                Next
                Dim dr2 As DataRow = dt.NewRow()
                dr2("Anzeige") = "Summe"
                dr2("summebrutto") = Summe1
                dt.Rows.Add(dr2)
            End If

            Return dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Rechnngsverwaltung)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gives one row per VorbuchNrJahr between JahrVon and JahrBis inclusive, with no total row.
    ''' </summary>
    Public Shared Function GetRechnungenSumme(ds As TORTERIODataSource, LiegID As String, JahrVon As String, JahrBis As String) As DataTable
        Try
            Dim SQL As String = ""
            SQL += "select " & vbCrLf
            SQL += "VorbuchNrJahr, sum(Bruttobetrag) as summebrutto" & vbCrLf
            SQL += "from T_RV_RECHNUNGEN" & vbCrLf
            SQL += "where left(LiegID ,6) = '" & SqlWert(LiegID) & "' " & vbCrLf
            SQL += "and vorbuchnrjahr>='" & SqlWert(JahrVon) & "' and VorbuchNrJahr <='" & SqlWert(JahrBis) & "'" & vbCrLf
            SQL += "group by VorbuchNrJahr" & vbCrLf

            Return ds.RunQuery(SQL)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Rechnngsverwaltung)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Auftragsverwaltung"
    ''' <summary>
    ''' Walks three levels. It first finds top-level orders (IsPos = 0) whose Standort starts with
    ''' LiegID and whose auftragsnummer starts with the four-character Jahr. It then finds their
    ''' child orders via parentid, and finally all ATV_Aufwand rows of those children, summing
    ''' kosten in .NET. Returns 0 both for no data and on error.
    ''' </summary>
    Public Shared Function GetAuftragsverwaltungSumme(ds As TORTERIODataSource, LiegID As String, Jahr As String) As Double
        Try
            Dim sqlhelp As String = ""
            sqlhelp += " select * from ATV_Aufwand" & vbCrLf
            sqlhelp += " where AuftragID in (" & vbCrLf
            sqlhelp += "	select id from ATV_Auftrag atvPos" & vbCrLf
            sqlhelp += "	where parentid in (" & vbCrLf
            sqlhelp += "		select id from ATV_Auftrag atv" & vbCrLf
            sqlhelp += "		where Standort like  '" & SqlWert(LiegID) & "%' and IsPos = 0" & vbCrLf
            sqlhelp += "		and left(auftragsnummer,4)  = '" & SqlWert(Jahr) & "')" & vbCrLf
            sqlhelp += "		)" & vbCrLf
            Dim dthelp As DataTable = ds.RunQuery(sqlhelp)
            Dim SummeAufwand As Double = 0
            For Each dr As DataRow In dthelp.Rows
                ' IsNumeric skips DBNull and non-numeric text, e.g. kosten 10, NULL, "abc" and 5.5
                ' give 15.5.
                If IsNumeric(dr("kosten")) Then
                    SummeAufwand += dr("kosten")
                End If
            Next
            Return SummeAufwand
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Auftragsverwaltung)" & ex.Message, ex)
            Return 0
        End Try
    End Function

#End Region

#Region "Miete&Landverpachtung"

    ''' <summary>
    ''' Lists the active rental areas of one property together with their property and object
    ''' addresses, the tenant valid on 31 December of Jahr, and the area's prices. GetPreisVermietet
    ''' depends on the mietername, preis, arealflaeche and preistyp columns this query produces.
    ''' </summary>
    Public Shared Function GetM2ArealByLiegID(ds As TORTERIODataSource, LiegID As String, Jahr As String) As DataTable

        Try
            ' Jahr is converted to an integer by late binding, so non-numeric text throws and
            ' yields Nothing. The end-of-year date is the reference day for every date comparison
            ' below and is compared as a quoted literal.
            Dim mietdate As String = FMCommon.ToX14DateNulled(New DateTime(Jahr, 12, 31))
            Dim SQL As String = ""
            SQL += "SELECT  areal.RKV_ID,areal.NAME as arealname," & vbCrLf
            SQL += "sum(azuw.FlaecheZuweisung) as ArealFlaeche," & vbCrLf
            SQL += "isnull(Wirtschaftskoerper,'Keine Liegenschaft zugewiesen') as wirtschaftskoerper,Objekttyp,T_LIEGENSCHAFT.PLZ + ' ' + T_LIEGENSCHAFT.Ort + ', ' + T_LIEGENSCHAFT.Strasse + ' ' + T_LIEGENSCHAFT.Hausnr as Adresse, " & vbCrLf
            SQL += "t_objekt.BEZ as objektbez,t_objekt.STRASSE + ' ' + t_objekt.HAUSNR as Objektadresse" & vbCrLf
            SQL += ",t_objekt.BEZ as objektbez,nutz,t_objekt.STRASSE + ' ' + t_objekt.HAUSNR +', ' + areal.name as ObjektadresseName" & vbCrLf
            ' mietername uses the company name if it is non-empty, otherwise the trimmed person
            ' ident, otherwise the tenant's own name. It is NULL when no tenant assignment covers
            ' the reference day, which marks the area as unrented.
            SQL += ",case when len(firma.firma) >0" & vbCrLf
            SQL += "	then firma.firma" & vbCrLf
            SQL += "	else " & vbCrLf
            SQL += "		case when len(pers.ident) >0  " & vbCrLf
            SQL += "		then rtrim(pers.ident)" & vbCrLf
            SQL += "		else miet.name end " & vbCrLf
            SQL += "	end as mietername " & vbCrLf
            SQL += ",zuw.DATE_FROM as datumFromMieter,zuw.DATE_TO as datumToMieter,miettyp.typeid as preistyp,miettyp.NAME as preistypname,pzuw.PREIS_ID,preise.NAME as preisname,preise.PREIS,areal.AREAL_ID" & vbCrLf
            SQL += " FROM T_MIET_AREAL  areal" & vbCrLf
            ' The property is joined on the first six characters of RKV_ID, and the object on
            ' characters 8 to 10 (SUBSTRING from position 8, length 3).
            SQL += " left join T_LIEGENSCHAFT on T_LIEGENSCHAFT.LIEGID = left(areal.RKV_ID,6)" & vbCrLf
            SQL += " left join T_OBJEKT on T_OBJEKT.LIEGID = T_LIEGENSCHAFT.LIEGID and T_OBJEKT.OBJID = SUBSTRING(areal.rkv_id,8,3)" & vbCrLf
            ' Filtering the tenant assignments inside the derived table, rather than in WHERE,
            ' keeps areas without a tenant on the reference day as rows with NULL tenant columns.
            SQL += "Left join (select * from T_MIET_MIETER_ZUW where DATE_FROM <=  '" & mietdate & "' and DATE_TO >='" & mietdate & "'  ) as zuw on zuw.AREAL_ID = areal.AREAL_ID " & vbCrLf
            SQL += "left join T_MIET_MIETER miet on miet.MIETER_ID = zuw.MIETER_ID  and zuw.MIETER_ID = miet.mieter_id" & vbCrLf
            SQL += "left join T_FIRMENVERWALTUNG firma on firma.AutoId = miet.FirmenID" & vbCrLf
            ' Semicolons are stripped from the tenant's pnr before it is matched against the
            ' person table.
            SQL += "left join T_FMS_Person pers on pers.pnr = replace(miet.pnr,';','')" & vbCrLf
            SQL += "left join T_MIET_AREAL_ZUW azuw on azuw.AREAL_ID = areal.AREAL_ID" & vbCrLf
            ' Only price assignments with TYP 2 whose id1 equals the area ID are joined. Each
            ' distinct price forms its own group, so an area with two prices yields two rows.
            SQL += "left join T_MIET_PREIS_ZUW pzuw on pzuw.id1 = areal.AREAL_ID and TYP=2" & vbCrLf
            SQL += "left join t_miet_preise preise on preise.PREIS_ID = pzuw.PREIS_ID " & vbCrLf
            SQL += "left join T_MIET_PREIS_TYP miettyp on miettyp.ID = preise.TYP" & vbCrLf
            ' Only areas with NULL status that are still valid on the reference day are listed.
            SQL += " WHERE areal.status is null" & vbCrLf
            SQL += "and  areal.DATE_TO >= '" & mietdate & "'" & vbCrLf
            SQL += "and left(rkv_id,6) = '" & SqlWert(LiegID) & "'" & vbCrLf
            ' Areas without any price keep their row, because the left join leaves preise.DATE_TO
            ' NULL.
            SQL += "and  ( preise.date_to  >='" & mietdate & "' or preise.DATE_TO is null)" & vbCrLf
            ' SQL Server requires every non-aggregated select expression to appear in GROUP BY.
            ' These expressions repeat the select list verbatim, so a change to one must be made
            ' in both places.
            SQL += "group by areal.RKV_ID,areal.NAME," & vbCrLf
            SQL += "isnull(Wirtschaftskoerper,'Keine Liegenschaft zugewiesen'),Objekttyp,T_LIEGENSCHAFT.PLZ + ' ' + T_LIEGENSCHAFT.Ort + ', ' + T_LIEGENSCHAFT.Strasse + ' ' + T_LIEGENSCHAFT.Hausnr, " & vbCrLf
            SQL += "t_objekt.BEZ ,t_objekt.STRASSE + ' ' + t_objekt.HAUSNR ,t_objekt.BEZ ,nutz,t_objekt.STRASSE + ' ' + t_objekt.HAUSNR +', ' + areal.name " & vbCrLf
            SQL += ",case when len(firma.firma) >0	then firma.firma	else 		case when len(pers.ident) >0  		then rtrim(pers.ident)		else miet.name end 	end" & vbCrLf
            SQL += ",zuw.DATE_FROM,zuw.DATE_TO,miettyp.NAME,pzuw.PREIS_ID,preise.NAME,preise.PREIS,areal.AREAL_ID,miettyp.typeid" & vbCrLf
            SQL += "order by areal.name" & vbCrLf

            Return ds.RunQuery(SQL)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Miete)" & ex.Message, ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Totals FlaecheZuweisung of all area assignments whose area key starts with LiegID and whose
    ''' area is valid on 31 December of Jahr. Unlike the two rented/unrented methods, it applies no
    ''' status or tenant filter. [key] is bracketed because KEY is a reserved word in T-SQL.
    ''' </summary>
    Public Shared Function GetGesM2ByLiegID(ds As TORTERIODataSource, LiegID As String, Jahr As String) As Double
        Try
            Dim mietdate As String = FMCommon.ToX14DateNulled(New DateTime(Jahr, 12, 31))
            Dim SQL As String = ""
            SQL += "  select " & vbCrLf
            SQL += "  sum(FlaecheZuweisung) as Arealflaeche" & vbCrLf
            SQL += "    from T_MIET_AREAL_ZUW zuw" & vbCrLf
            SQL += "  left join t_miet_areal areal on areal.AREAL_ID = zuw.AREAL_ID" & vbCrLf
            SQL += "   where [key] like '" & SqlWert(LiegID) & "%' " & vbCrLf
            SQL += "  and areal.DATE_TO >= '" & mietdate & "'" & vbCrLf
            ' An aggregate without GROUP BY always yields one row. Its sum is NULL when nothing
            ' matches, which is returned as 0.
            Dim dr As DataRow = ds.GetFirstRow(SQL)
            If IsDBNull(dr("arealflaeche")) = False Then
                Return dr("arealFlaeche")
            Else
                Return 0
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Miete Fläche/ges)" & ex.Message, ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Totals the assigned area of active areas of the property that have a tenant assignment
    ''' ending on or after the reference day; unlike GetM2ArealByLiegID, the start date is not
    ''' checked. Each qualifying assignment produces its own joined row, so an area with two such
    ''' assignments contributes its area twice.
    ''' </summary>
    Public Shared Function GetGesM2Vermietet(ds As TORTERIODataSource, LiegID As String, Jahr As String) As Double
        Try
            Dim mietdate As String = FMCommon.ToX14DateNulled(New DateTime(Jahr, 12, 31))
            Dim SQL As String = ""
            SQL += "SELECT   " & vbCrLf
            SQL += "sum(azuw.FlaecheZuweisung) as ArealFlaeche" & vbCrLf
            SQL += " FROM T_MIET_AREAL  areal" & vbCrLf
            SQL += "Left join (select * from T_MIET_MIETER_ZUW where DATE_TO >= '" & mietdate & "' ) as zuw on zuw.AREAL_ID = areal.AREAL_ID " & vbCrLf
            SQL += "left join T_MIET_MIETER miet on miet.MIETER_ID = zuw.MIETER_ID  and zuw.MIETER_ID = miet.mieter_id" & vbCrLf
            SQL += "left join T_MIET_AREAL_ZUW azuw on azuw.AREAL_ID = areal.AREAL_ID" & vbCrLf
            SQL += " WHERE areal.status is null" & vbCrLf
            SQL += "and   areal.DATE_TO >= '" & mietdate & "'" & vbCrLf
            SQL += "and left(rkv_id,6) = '" & SqlWert(LiegID) & "'" & vbCrLf
            ' A non-NULL tenant name is what counts an area as rented here.
            SQL += "and miet.Name is not null" & vbCrLf

            Dim dr As DataRow = ds.GetFirstRow(SQL)
            If IsDBNull(dr("arealflaeche")) = False Then
                Return dr("arealFlaeche")
            Else
                Return 0
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Miete Fläche/ges)" & ex.Message, ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Mirrors GetGesM2Vermietet with the opposite tenant condition. It counts areas that have no
    ''' tenant assignment ending on or after the reference day, as well as areas whose joined tenant
    ''' has a NULL name.
    ''' </summary>
    Public Shared Function GetGesM2NICHTVermietet(ds As TORTERIODataSource, LiegID As String, Jahr As String) As Double
        Try
            Dim mietdate As String = FMCommon.ToX14DateNulled(New DateTime(Jahr, 12, 31))
            Dim SQL As String = ""
            SQL += "SELECT   " & vbCrLf
            SQL += "sum(azuw.FlaecheZuweisung) as ArealFlaeche" & vbCrLf
            SQL += " FROM T_MIET_AREAL  areal" & vbCrLf
            SQL += "Left join (select * from T_MIET_MIETER_ZUW where DATE_TO >= '" & mietdate & "' ) as zuw on zuw.AREAL_ID = areal.AREAL_ID " & vbCrLf
            SQL += "left join T_MIET_MIETER miet on miet.MIETER_ID = zuw.MIETER_ID  and zuw.MIETER_ID = miet.mieter_id" & vbCrLf
            SQL += "left join T_MIET_AREAL_ZUW azuw on azuw.AREAL_ID = areal.AREAL_ID" & vbCrLf
            SQL += " WHERE areal.status is null" & vbCrLf
            SQL += "and   areal.DATE_TO >= '" & mietdate & "'" & vbCrLf
            SQL += "and left(rkv_id,6) = '" & SqlWert(LiegID) & "'" & vbCrLf
            SQL += "and miet.Name is null" & vbCrLf

            Dim dr As DataRow = ds.GetFirstRow(SQL)
            If IsDBNull(dr("arealflaeche")) = False Then
                Return dr("arealFlaeche")
            Else
                Return 0
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Miete Fläche/ges)" & ex.Message, ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Expects the table from GetM2ArealByLiegID. Rows with a mietername count as rented and the
    ''' rest as unrented. Rows missing preis or arealflaeche add nothing, and only preistyp 1 and 2
    ''' are priced. Example: preis 12.5 and area 100 with type 1 give 1250, and preis 3000 with type
    ''' 2 gives 3000, for 4250 in all.
    ''' </summary>
    Public Shared Function GetPreisVermietet(dt As DataTable, PreisVermietet As Boolean) As Double
        Try
            Dim SummeVermietet As Double = 0
            Dim SummeNONVermietet As Double = 0
            For Each dr As DataRow In dt.Rows
                If IsDBNull(dr("mietername")) = False Then     'Fläche ist Vermietet
                    If IsDBNull(dr("preis")) = False AndAlso IsDBNull(dr("arealflaeche")) = False Then
                        If dr("preistyp") = 1 Then     'm2 preis
                            ' FormatNumber rounds to two decimals and returns text, which late
                            ' binding converts back to a Double for the addition.
                            SummeVermietet += FormatNumber(dr("preis") * dr("arealflaeche"), 2)

                        ElseIf dr("preistyp") = 2 Then  'p.a.
                            SummeVermietet += FormatNumber(dr("preis"), 2)
                        End If
                    End If


                Else                                          ' NICHT Vermietet
                    If IsDBNull(dr("preis")) = False AndAlso IsDBNull(dr("arealflaeche")) = False Then   'Preis ist vorhanden
                        If dr("preistyp") = 1 Then     'm2 preis
                            SummeNONVermietet += FormatNumber(dr("preis") * dr("arealflaeche"), 2)

                        ElseIf dr("preistyp") = 2 Then  'p.a.
                            SummeNONVermietet += FormatNumber(dr("preis"), 2)
                        End If
                    End If
                End If

            Next

            ' Only one of the two sums is returned, so a caller needing both calls the method
            ' twice with the same table.
            If PreisVermietet Then
                Return SummeVermietet
            Else
                Return SummeNONVermietet
            End If

        Catch ex As Exception
            ' Any failure, such as a missing column in the passed table, gives 0, which is the
            ' same value as an empty table.
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Daten(Preis vermietet)" & ex.Message, ex)
            Return 0
        End Try

    End Function

#End Region

End Class
