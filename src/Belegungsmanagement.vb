' Rebuilds personnel and desk assignment data from an external staff source. InsertBelegungOBSARIA
' reads every row of _DetailOBSARIA and, inside one transaction, replaces all type 45 persons with
' one person, update and extended-data row per source row. It then empties the three
' T_FM_BELEGPERS tables. InsertFreieAP looks for workplaces in qrr_arbeitsplatz that have no
' matching T_FM_BELEGPERS row. Where it can resolve room, version and department, it calls
' APAppendEmptyDesks to insert a placeholder desk. Both subs report errors through LogHandler and
' do not rethrow.
Imports System.Data.SqlClient
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure

Public Class Belegungsmanagement
    Public Shared Sub InsertBelegungOBSARIA(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try
            Dim tMitarbeiterCheck As New List(Of String)
            Dim tMessage As String = ""

            Dim tsql As String = "select * from _DetailOBSARIA"
            Dim tDTMitarbeiter As DataTable = ds.RunQuery(tsql)
            ' Only persons of type 45 are replaced. Dependent rows go first because their
            ' subqueries need the type 45 rows in t_fms_person to still exist. The whole
            ' replacement is one transaction, so a failing row leaves the earlier persons.
            ds.BeginTransaction()
            tsql = "delete from T_telvz_vwMitarbeiterErw where id in (select pnr from t_fms_person where perstype=45)"
            ds.ExcecuteNonQuery(tsql)
            tsql = "delete from T_fms_person_extended where pnr in (select pnr from t_fms_person where perstype=45)"
            ds.ExcecuteNonQuery(tsql)
            tsql = "delete from t_fms_person where perstype=45"
            ds.ExcecuteNonQuery(tsql)
            For Each tRow As DataRow In tDTMitarbeiter.Rows
                ' CStr fails on a DBNull name, which ends the whole import in the catch. Splitting
                ' on single spaces turns "Müller Hans" into surname "Müller" and first name
                ' "Hans". A double space yields an empty middle part, so "Müller  Hans" has three
                ' parts and an empty first name.
                Dim pName As String = CStr(tRow("Mitarbeiter"))
                Dim FNAM_VNAM As String() = pName.Split(" "c)
                ' Pads pnr to seven digits: 123 gives "0000000123", whose right seven characters
                ' are "0000123". Longer numbers keep only their last seven digits.
                Dim strPnr As String = Right("0000000" & tRow("pnr"), 7)
                ' Single-word names are skipped without a person row and without a message.
                If FNAM_VNAM.Length > 1 Then
                    Dim strFNAM As String = FNAM_VNAM(0)
                    Dim strVNAM As String = FNAM_VNAM(1)

                    ' Duplicate names are only reported; the person is still inserted.
                    If (tMitarbeiterCheck.Contains(pName)) Then
                        tMessage &= "Name doppelt (" & pName & ")" & vbCrLf
                    Else
                        tMitarbeiterCheck.Add(pName)
                    End If
                    ' With three or more parts only the first two words are used and the rest is
                    ' dropped, so the row is flagged for checking.
                    If (FNAM_VNAM.Length > 2) Then
                        tMessage &= "Mehrteiliger Name PNR:" & strPnr & "    Name:" & pName & vbCrLf
                    End If

                    FMPerson.InsertPerson(ds, strPnr, strFNAM, strVNAM, 1, True, 45)
                    tMessage &= "Person hinzugefügt PNR:" & strPnr & vbCrLf
                    ' Fills the remaining fields of the person selected by pnr and perstype 45, so
                    ' it must come after the InsertPerson call above.
                    Dim tuim As New TORTERIO.BLL.InsertUpateManager(ds, "T_FMS_PERSON")
                    ' The cost centre is written to both dstnrk and dstnrzk.
                    tuim.AddDataParameter("dstnrk", tRow("kostenstelle"))
                    tuim.AddDataParameter("dstnrzk", tRow("kostenstelle"))
                    If IsDBNull(tRow("eintrittsdatum")) = False Then
                        Dim eintritt As Date = CDate(tRow("eintrittsdatum"))

                        ' Builds dd.MM.yyyy by hand, so 5 March 2021 becomes "05.03.2021"; the
                        ' year is not padded.
                        Dim tdateString As String = Right("00" & eintritt.Day, 2) & "." & Right("00" & eintritt.Month, 2) & "." & eintritt.Year

                        tuim.AddDataParameter("eindat", tdateString)
                    End If

                    If IsDBNull(tRow("austrittsdatum")) = False Then
                        Dim tDat As Date = CDate(tRow("austrittsdatum"))

                        Dim tdateString As String = Right("00" & tDat.Day, 2) & "." & Right("00" & tDat.Month, 2) & "." & tDat.Year

                        tuim.AddDataParameter("ausdat", tdateString)
                    End If
                    ' Only the first letter is kept, upper-cased, so "weiblich" becomes "W".
                    If tRow("geschlecht").ToString() <> String.Empty Then
                        tuim.AddDataParameter("geschl", tRow("geschlecht").ToString().Substring(0, 1).ToUpper)
                    End If
                    tuim.AddWhereParameter("pnr", strPnr)
                    tuim.AddWhereParameter("perstype", 45)
                    tuim.PerformUpdate()

                    ' Adds one extended row per person with dvernr 1. ToString turns DBNull
                    ' columns into empty strings.
                    tuim = New TORTERIO.BLL.InsertUpateManager(ds, "t_fms_person_extended")
                    tuim.AddDataParameter("pnr", strPnr)
                    tuim.AddDataParameter("dvernr", 1)
                    tuim.AddDataParameter("Bemerkung", tRow("bemerkung").ToString)
                    tuim.AddDataParameter("Vorgesetzter", tRow("Vorgesetzter").ToString)
                    tuim.AddDataParameter("Beschaeftigungsart", tRow("Beschaeftigungsart").ToString)
                    tuim.AddDataParameter("Mentor", tRow("Mentor").ToString)
                    tuim.PerformInsert()
                    tMessage &= "Update der zusätzlichen Daten erfolgreich (PNR:" & strPnr & ")" & vbCrLf

                End If

            Next
            ' The message window opens while the transaction is still open, before the desk tables
            ' are cleared and the commit runs.
            If tMessage <> String.Empty Then
                FMCommon.ShowMeldungsFenster(tMessage, 800, 600, "Information Import OBSARIA")
            End If

            ' All three desk assignment tables are emptied completely in the same transaction, not
            ' just the rows of type 45 persons.
            tsql = "delete  from T_FM_BELEGPERS"
            ds.ExcecuteNonQuery(tsql)
            tsql = "delete from T_FM_BELEGPERS_RAUM"
            ds.ExcecuteNonQuery(tsql)
            tsql = "delete from T_FM_BELEGPERS_AP"
            ds.ExcecuteNonQuery(tsql)
            ds.CommitTransaction()
            MsgBox("durch")

        Catch ex As Exception
            ' Any exception in the deletes or the loop ends the whole import here. Nothing after
            ' the failing statement runs.
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Belegungsmanagement), "Fehler " & vbCrLf & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Creates placeholder desks for workplaces without an assignment. A workplace is joined to the
    ''' T_FM_BELEGPERS row whose DESK, padded to three digits, equals the last three characters of
    ''' its RKV_ID, so DESK 7 matches an RKV_ID ending in "007". The workplace qualifies when no
    ''' such row exists or that row's ABT_ID is null. If T_FM_BELEGPERS is empty, every workplace
    ''' qualifies.
    ''' </summary>
    Public Shared Sub InsertFreieAP(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try


            Dim tsql As String = ""

            tsql &= "select " & vbCrLf
            tsql &= "right(ap.RKV_ID,5)," & vbCrLf
            tsql &= "ap.* ,beleg.*,qrr.TUERSNR" & vbCrLf
            tsql &= "from qrr_arbeitsplatz ap" & vbCrLf
            tsql &= "left join t_fm_belegpers beleg on right(ap.RKV_ID,3) = right('000'+ convert(nvarchar,DESK),3)" & vbCrLf
            tsql &= "left join qrr_raum qrr on qrr.rkv_id = ap.zu_raum_id" & vbCrLf
            tsql &= "where beleg.ABT_ID is null" & vbCrLf
            Dim tDTAP As DataTable = ds.RunQuery(tsql)
            For Each tRow As DataRow In tDTAP.Rows
                Dim tRaumNr = ""
                Dim tabtID As String = ""
                ' The first ten characters of the workplace RKV_ID serve as the department RKV_ID.
                ' A shorter RKV_ID makes Substring throw, and because the catch sits outside the
                ' loop, all remaining workplaces are then left out.
                Dim tnewRKVID As String = tRow("rkv_id").ToString.Substring(0, 10)
                Dim tVersID As Integer = 0
                Dim OkStart As Boolean = True
                Dim tExtQuery As String = "select * from T_FM_BELEGPERS_AP" & vbCrLf
                ' Door numbers are compared with spaces removed and quotes doubled. Only the first
                ' matching T_FM_BELEGPERS_AP row supplies room number and version.
                tExtQuery &= "where tuersnr = '" & tRow("tuersnr").ToString.Replace(" ", "").Replace("'", "''") & "'"
                Dim tDTexist As DataTable = ds.RunQuery(tExtQuery)
                If tDTexist.Rows.Count > 0 Then
                    If IsDBNull(tDTexist.Rows(0)("raumnummer")) = False Then
                        tRaumNr = tDTexist.Rows(0)("raumnummer")
                    Else
                        OkStart = False
                    End If
                    ' The version is read even when the room number is null, but such a workplace
                    ' is skipped anyway.
                    tVersID = tDTexist.Rows(0)("versionid")
                Else
                    OkStart = False
                End If
                Dim tQueryAbtID As String = "select * from t_fm_abteilung where rkv_id ='" & tnewRKVID.Replace("'", "''") & "'"
                Dim tDTTest As DataTable = ds.RunQuery(tQueryAbtID)
                If tDTTest.Rows.Count > 0 Then
                    tabtID = tDTTest.Rows(0)("id")
                Else
                    OkStart = False
                End If
                ' A workplace is skipped without a message if no AP row, no room number or no
                ' department was found.
                If OkStart = True Then
                    ' Room number and department id must be numeric for CInt. The creating user is
                    ' fixed at 509, and the desk number comes from the workplace's nummer column.
                    APAppendEmptyDesks(ds, CInt(tRaumNr), CInt(tabtID), tnewRKVID, tVersID, 509, tRow("nummer"))
                End If
            Next

        Catch ex As Exception
            LogHandler.ShowError(GetType(Belegungsmanagement), "Fehler beim Anlegen der Leeren AP " & vbCrLf & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Inserts a free placeholder desk with pnr "0000000". Returns False on any failure, after
    ''' showing the error.
    ''' </summary>
    Public Shared Function APAppendEmptyDesks(ds As TORTERIODataSource, RaumNr As Integer, AbtId As Integer, RKVId As String, VersId As Integer, UID As Integer, tNewDesk As Integer) As Boolean

        Try


        Dim NewArbeitsplatzParameters() As System.Data.Common.DbParameter = New System.Data.Common.DbParameter() {ds.GetNewParameter("@versionid", VersId),
        ds.GetNewParameter("@abtid", AbtId),
        ds.GetNewParameter("@pnr", "0000000"),
        ds.GetNewParameter("@ident", "Neuer Arbeitsplatz"),
        ds.GetNewParameter("@apfrei", True),
        ds.GetNewParameter("@raumnr", RaumNr),
        ds.GetNewParameter("@desk", tNewDesk),
        ds.GetNewParameter("@fnam", "Neuer"),
        ds.GetNewParameter("@vnam", "Arbeitsplatz"),
        ds.GetNewParameter("@rkv_id", RKVId),
        ds.GetNewParameter("@uid", UID)}

        ' DVERNR is fixed at 1, and the database computes RKV_LEN from the RKV id. The creation
        ' and change fields both get the same user and GetDate().
        Dim sql As String = "INSERT INTO T_FM_BELEGPERS (VERSION_ID,ABT_ID,PNR,DVERNR,IDENT,APFREI,RAUMNR,DESK,FNAM,VNAM,"
        sql = sql & "RKV_ID,RKV_LEN,CRUID,CRDAT,CHUID,CHDAT) VALUES (@versionid,@abtid,@pnr,'1',@ident,@apfrei,@raumnr,"
        sql = sql & "@desk,@fnam,@vnam,@rkv_id,Len(@rkv_id),@uid,GetDate(),@uid, GetDate() )"
        ds.ExcecuteNonQuery(sql, NewArbeitsplatzParameters)
        Catch ex As Exception
            LogHandler.ShowError(GetType(Belegungsmanagement), "Fehler beim Anlegen des leeren AP " & vbCrLf & ex.Message, ex)
            Return False
        End Try
        Return True
    End Function



End Class
