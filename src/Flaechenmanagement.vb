' Adds missing floor-use assignments for the rooms of one property.
' ImportFehlendeFlaechenZuweisung lists the rooms of qrr_raum that belong to a fixed property and
' have no t_fm_belegflaeche row. It maps each room's use code to a category text and resolves that
' text to an id through GetBelegID against a fixed norm. It then inserts one t_fm_belegflaeche row
' per room. A log line for every insert is collected and shown in a progress form at the end.
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure

Public Class Flaechenmanagement
    Public Shared Sub ImportFehlendeFlaechenZuweisung(ds As TORTERIO.XMLStructure.TORTERIODataSource)

        Try

            Dim strTextZulaenglicheRaeume As String = ""
            ' Property id, version and norm are fixed values. The property id acts as an RKV_ID
            ' prefix in the query below, so "000002" matches every room id that begins with those
            ' characters.
            Dim strLiegenschaftsID As String = "000002"
            Dim tVersID As Integer = 10
            Dim tNormID As Integer = 6
            strTextZulaenglicheRaeume &= "LIEGID=" & strLiegenschaftsID & vbCrLf
            strTextZulaenglicheRaeume &= "VersionsID=" & tVersID & vbCrLf
            Dim tQUery = ""
            tQUery &= "select qrr.rkv_id,flae.RKV_ID ,qrr.nutzung" & vbCrLf
            tQUery &= "from qrr_raum qrr" & vbCrLf
            tQUery &= "left join t_fm_belegflaeche flae on flae.rkv_id = qrr.rkv_id " & vbCrLf
            tQUery &= "where qrr.RKV_ID like '" & strLiegenschaftsID & "%'" & vbCrLf
            ' Keeps only rooms with no belegflaeche row yet, so a second run finds nothing for the
            ' rooms the first run inserted.
            tQUery &= "and flae.rkv_id  is null" & vbCrLf
            Dim TDTRKVID As DataTable = ds.RunQuery(tQUery)
            ' A use code that matches no branch leaves tBelegID at 0 for that room, as does a
            ' category text not found (GetBelegID returns Nothing, which becomes 0 here).
            For Each tRow As DataRow In TDTRKVID.Rows
                Dim tBelegID As Integer = 0
                ' Use codes are compared one at a time against exact strings. Several codes share
                ' one category, for example FOYER, VORR, WINDF and WINDFANG all map to "Flure,
                ' Hallen".
                If tRow("nutzung") = "ABSTR" Then
                    tBelegID = GetBelegID(ds, "Abstellräume", tNormID)
                ElseIf tRow("nutzung") = "ARCHIV" Then
                    tBelegID = GetBelegID(ds, "Archive, Sammlungsräume", tNormID)
                ElseIf tRow("nutzung") = "BERATUNG" Then
                    tBelegID = GetBelegID(ds, "Besprechungsräume", tNormID)
                ElseIf tRow("nutzung") = "LEITER" Then
                    tBelegID = GetBelegID(ds, "Büroräume", tNormID)
                ElseIf tRow("nutzung") = "EDV" Then
                    tBelegID = GetBelegID(ds, "Bürotechnikräume", tNormID)
                ElseIf tRow("nutzung") = "FOYER" OrElse tRow("nutzung") = "VORR" OrElse tRow("nutzung") = "WINDF" OrElse tRow("nutzung") = "WINDFANG" Then
                    tBelegID = GetBelegID(ds, "Flure, Hallen", tNormID)
                ElseIf tRow("nutzung") = "LAGER" OrElse tRow("nutzung") = "TRESOR" Then
                    tBelegID = GetBelegID(ds, "Lagerräume", tNormID)
                ElseIf tRow("nutzung") = "RAUCHER" OrElse tRow("nutzung") = "RUHERAUM" OrElse tRow("nutzung") = "SOZI" OrElse tRow("nutzung") = "SOZR" OrElse tRow("nutzung") = "TEEKÜ" OrElse tRow("nutzung") = "TEEKÜCHE" Then
                    tBelegID = GetBelegID(ds, "Pausenräume", tNormID)
                ElseIf tRow("nutzung") = "HTECH" Then
                    tBelegID = GetBelegID(ds, "Räume für zentrale Technik", tNormID)
                ElseIf tRow("nutzung") = "WC/WR" Then
                    tBelegID = GetBelegID(ds, "Sanitärräume", tNormID)
                ElseIf tRow("nutzung") = "SCHACHT" Then
                    tBelegID = GetBelegID(ds, "Schächte für Förderanlagen", tNormID)
                ElseIf tRow("nutzung") = "SONST" Then
                    tBelegID = GetBelegID(ds, "Sonstige Räume", tNormID)
                ElseIf tRow("nutzung") = "WERKST" Then
                    tBelegID = GetBelegID(ds, "Werkstätten", tNormID)
                End If
                ' Each room gets its own insert and no transaction is opened here. Because the
                ' catch is outside the loop, a failing insert stops the remaining rooms while
                ' earlier rooms stay inserted.
                Dim tuim = New TORTERIO.BLL.InsertUpateManager(ds, "t_fm_belegflaeche")

                tuim.AddDataParameter("rkv_id", tRow("rkv_id"))
                ' Trade and ber ids are fixed at 49 and 3 for every room. Creator and changer are
                ' both the current user, and both dates come from Now.
                tuim.AddDataParameter("gewerk_id", 49)
                tuim.AddDataParameter("ber_id", 3)
                tuim.AddDataParameter("beleg_id", tBelegID)
                tuim.AddDataParameter("vers_id", tVersID)
                tuim.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                tuim.AddDataParameter("crdat", Now)
                tuim.AddDataParameter("chuid", DRARALIOSecurityProvider.CurrentUser.ID)
                tuim.AddDataParameter("chdat", Now)
                tuim.PerformInsert()
                strTextZulaenglicheRaeume &= "Eintrag für rkv_id: " & tRow("rkv_id") & " mit der BelegID: " & tBelegID & " hinzugefügt" & vbCrLf


            Next

            Dim frm As New FProgressform(0, 1000)

            frm.Show()
            frm.AusgabeText = strTextZulaenglicheRaeume

            MsgBox("durch")

        Catch ex As Exception
            LogHandler.ShowError(GetType(Flaechenmanagement), "Fehler beim Import " & vbCrLf & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the id for a use text within one norm, with quotes in the text doubled. Returns the
    ''' first row's flnutz_id, or Nothing when no row matches or when the query fails after the
    ''' error has been shown.
    ''' </summary>
    Public Shared Function GetBelegID(ds As TORTERIODataSource, flnutztext As String, NormID As Integer) As Object
        Dim flnutzID As Object = Nothing
        Try
            Dim Query = "select flnutz_id from t_flnutz where flnutz_text = '" & Replace(flnutztext, "'", "''") & "' and flnorm_id = " & NormID

            Dim tDTBelegbID As DataTable = ds.RunQuery(Query)
            If tDTBelegbID.Rows.Count > 0 Then
                flnutzID = tDTBelegbID.Rows(0)("flnutz_id")
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(Flaechenmanagement), "Fehler beim Auslesen aus der Flächennutzung  " & vbCrLf & ex.Message, ex)
        End Try
        Return flnutzID
    End Function


End Class
