' Shared routines that migrate key-management data through a TORTERIODataSource using SQL built as
' strings. One routine appends "_alt" to the key numbers of installation 39 across three tables.
' The other two read keys and key copies from the IKG_ tables. They insert keys into
' t_schlm_schluessel and add a personnel assignment wherever a copy's newest issue/return entry is
' an issue. Each routine ends with a message box and sends any exception to LogHandler.ShowError;
' nothing here rolls back statements that already ran.
Imports TORTERIO.XMLStructure
Imports System.Security.Cryptography
Imports System.Linq
Imports System.Data
Imports Secure.Interface
Imports System.Collections.Generic
Public Class Schluesselmanagement

    Private Shared m_ZusatzData As Dictionary(Of String, Dictionary(Of String, String))

    ''' <summary>
    ''' The same suffix goes onto schluessel_nr in the key table and both assignment tables, so
    ''' numbers keep matching across them; a second run appends again, e.g. "A1" becomes "A1_alt",
    ''' then "A1_alt_alt".
    ''' </summary>
    Public Shared Sub SchluesselmanagementAufAltAendern(ByVal ds As TORTERIODataSource)

        Try
            Dim strSql As String
            strSql = "update t_schlm_schluessel set schluessel_nr=schluessel_nr+ '_alt' where    anlagen_id=39"
            ds.ExcecuteNonQuery(strSql)
            strSql = "update T_SCHLM_ZUWEISUNG_ZYLINDER  set schluessel_nr=schluessel_nr+ '_alt' where    anlagen_id=39"
            ds.ExcecuteNonQuery(strSql)
            strSql = "update T_SCHLM_ZUWEISUNG_PERSONAL  set schluessel_nr=schluessel_nr+ '_alt' where    anlagen_id=39"
            ds.ExcecuteNonQuery(strSql)
            MsgBox("Schlüsselnummer wurde geändert" & vbCrLf &
                   "Bitte beachten Sie, das die Ausgabescheine(für bereits ausgegebene) nochmals ausgeführt werden müssen", MsgBoxStyle.Information)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Schluesselmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works per key copy: loads the copy's issue/return history and inserts an assignment only
    ''' when the newest entry is an issue, so returned copies produce nothing.
    ''' </summary>
    Public Shared Sub SchluesselpersonenIKGImport(ByVal ds As TORTERIODataSource)
        Try
            Dim quellAnlagenID As Integer = 22
            Dim zielAnlagenID As Integer = 2
            Dim strSql As String = ""
            strSql = strSql & "select schlei.idschlei,schl.schlnr as schluessel_nr,schl.SchlFunk from IKG_TabSchlei schlei" & vbNewLine
            strSql = strSql & "left join  IKG_TabSchl schl on schlei.SchlID = schl.IDSchl" & vbNewLine
            ' This filter sits on the left-joined key table, so copies without a matching key row
            ' are dropped and only copies of installation 22 keys are read.
            strSql = strSql & "where schl.AnlID = " & quellAnlagenID & vbNewLine
            Dim dtSchlei As DataTable = ds.RunQuery(strSql)

            For Each row As DataRow In dtSchlei.Rows
                Dim strsql2 As String
                strsql2 = "Select einaus.*,pers.pnr from ikg_tabeinaus einaus" & vbNewLine
                ' The person is matched by VNAM against the issuer name; with no match, pnr is
                ' DBNull and is still passed as personal_id.
                strsql2 &= "left join T_FMS_Person pers On pers.VNAM = einaus.ausName" & vbNewLine
                strsql2 &= "where schleiID=" & row("idSchlei") & vbNewLine
                strsql2 &= "order by ideinaus desc"
                Dim dtSchleiAus As DataTable = ds.RunQuery(strsql2)
                ' Rows(0) is the newest entry because of the descending ideinaus order.
                If dtSchleiAus.Rows.Count > 0 AndAlso dtSchleiAus.Rows(0)("aus") = True Then
                    Dim row2 As DataRow = dtSchleiAus.Rows(0)
                    Dim xUpManager As New TORTERIO.BLL.InsertUpateManager(ds, "T_SCHLM_ZUWEISUNG_PERSONAL")
                    xUpManager.AddDataParameter("schluessel_nr", row("schluessel_nr"))
                    xUpManager.AddDataParameter("personal_id", row2("pnr"))
                    xUpManager.AddDataParameter("datum", row2("ausdat"))
                    ' Assignments are stored under zielAnlagenID, not the source installation
                    ' quellAnlagenID.
                    xUpManager.AddDataParameter("anlagen_id", zielAnlagenID)
                    xUpManager.PerformInsert()
                End If
            Next
            MsgBox("Personen angelegt")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Schluesselmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Makes two passes over one joined result: the first inserts one key per distinct idschl, the
    ''' second one assignment per distinct idschlei whose newest entry is an issue.
    ''' </summary>
    Public Shared Sub SchluesselIKGImport(ByVal ds As TORTERIODataSource)
        Try
            Dim strSql As String = ""
            strSql &= " select schl.* ,anlage.anlfirma," & vbNewLine
            strSql &= " schlei.*" & vbNewLine
            strSql &= " from [IKG_TabSchl] schl" & vbNewLine
            strSql &= " left join IKG_TabSchlei schlei on schl.IDSchl = schlei.SchlID" & vbNewLine
            strSql &= " left join IKG_TABAnlage anlage on anlage.IDAnl = schl.AnlID" & vbNewLine
            strSql &= " where schl.AnlID not in (19,20,22)" & vbNewLine
            ' Inside the string, "--" comments out only up to the following vbNewLine, so the
            ' order by line still applies.
            strSql &= " --where schl.AnlID in (13,14,15,16,17,18,21)  --ikg" & vbNewLine
            ' SchleiNr descending puts each key's highest copy number first; with copies 1, 2 and
            ' 3, the first row gives schleinr 3 and schl_anzahl 3.
            strSql &= " order by schl.AnlID,schlnr,SchleiNr desc" & vbNewLine
            Dim dtSchl As DataTable = ds.RunQuery(strSql)
            Dim listIds As New List(Of Integer)

            For Each row As DataRow In dtSchl.Rows
                ' The join repeats a key once per copy, so listIds lets only its first row insert.
                If Not listIds.Contains(CInt(row("idschl"))) Then
                    Dim anzahl As Integer = 1
                    If Not IsDBNull(row("schleinr")) Then
                        ' A key without copies has DBNull schleinr from the left join and keeps
                        ' the count 1.
                        anzahl = CInt(row("schleinr"))
                    End If
                    Dim schlName As String = row("schlfunk").ToString()
                    ' A DBNull schlfunk also yields an empty string here, so schlbem is used then.
                    If schlName = String.Empty Then
                        schlName = row("schlbem").ToString()
                    End If
                    Dim xInsManager As New TORTERIO.BLL.InsertUpateManager(ds, "t_schlm_schluessel")
                    xInsManager.AddDataParameter("SCHLUESSEL_NR", row("schlnr").ToString())
                    xInsManager.AddDataParameter("HERSTELLER_ID", 1)
                    xInsManager.AddDataParameter("SCHL_NAME", schlName)
                    xInsManager.AddDataParameter("ANLAGEN_ID", row("anlid"))
                    xInsManager.AddDataParameter("schl_anzahl", anzahl)
                    xInsManager.PerformInsert()
                    listIds.Add(CInt(row("idschl")))
                End If
            Next

            ' The same list is reused to track copy ids in the second pass.
            listIds.Clear()

            For Each row As DataRow In dtSchl.Rows
                ' Rows of keys without any copy have DBNull idSchlei and are skipped.
                If Not IsDBNull(row("idSchlei")) AndAlso Not listIds.Contains(CInt(row("idschlei"))) Then
                    Dim strsql2 As String = "Select einaus.*,pers.pnr from ikg_tabeinaus einaus" & vbNewLine
                    strsql2 &= "left join T_FMS_Person pers On pers.VNAM = einaus.ausName" & vbNewLine
                    strsql2 &= "where schleiID=" & row("idSchlei") & vbNewLine
                    strsql2 &= "order by ideinaus desc"
                    Dim dtSchleiAus As DataTable = ds.RunQuery(strsql2)
                    If dtSchleiAus.Rows.Count > 0 AndAlso dtSchleiAus.Rows(0)("aus") = True Then
                        Dim row2 As DataRow = dtSchleiAus.Rows(0)
                        Dim xUpManager As New TORTERIO.BLL.InsertUpateManager(ds, "T_SCHLM_ZUWEISUNG_PERSONAL")
                        xUpManager.AddDataParameter("schluessel_nr", row("schlnr"))
                        xUpManager.AddDataParameter("personal_id", row2("pnr"))
                        xUpManager.AddDataParameter("datum", row2("ausdat"))
                        ' Unlike SchluesselpersonenIKGImport, assignments keep the key's own
                        ' installation id.
                        xUpManager.AddDataParameter("anlagen_id", row("anlid"))
                        xUpManager.PerformInsert()
                    End If
                    ' The id is recorded even when nothing was inserted, so each copy's history is
                    ' queried only once.
                    listIds.Add(CInt(row("idschlei")))
                End If
            Next
            MsgBox("kleine Anlagen angelegt")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Schluesselmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

End Class
