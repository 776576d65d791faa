' Shared maintenance and import routines for property (Liegenschaft) and land-register data, each
' called with a TORTERIODataSource that runs the SQL. The Excel imports either copy a worksheet's
' used range into a two-dimensional array through COM or open the file with ExcelPackage. They
' then walk the rows and write through InsertUpateManager or through hand-built SQL whose text
' values pass through SqlText. The fullest plot chain is InsertGrundbuch, then SaveGRST (InsertGST
' and InsertEZ), then InsertGSTBenAbschn, then a T_LIEG_ZUW_GRST assignment row, and each step
' first checks whether its row already exists. The text-file import writes its progress into m_Log
' through LogInfo and LogError instead of showing dialogs.
Imports System
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure
Imports System.IO
Imports System.Text
Imports OfficeOpenXml
Imports System.Collections.Generic


''' <summary>
''' Every member is Shared, so the class is used without an instance, and m_Log is the only state
''' its members share.
''' </summary>
Public Class Allgemein


    ''' <summary>
    ''' Text appended by LogInfo and LogError while the text-file import runs. Nothing shown here
    ''' resets it, so entries from repeated runs pile up in the same string.
    ''' </summary>
    Public Shared m_Log As String = ""


    ''' <summary>
    ''' Update aller Daten im System auf Basis von Liegid
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <remarks></remarks>
    Public Shared Sub UpdateLIEGID(ds As TORTERIODataSource)
        ' The statements run one after another in the order written. An exception in any of them
        ' jumps to the catch, which reports it, and the remaining statements and the log form are
        ' skipped.
        Try
            Dim sqlstr As String = ""
            ' The id to move from and the id to move to are fixed here, and every statement below
            ' uses both. Renaming a different property means changing these two values.
            Dim LIEGIDUms As String = "100100"
            Dim NeueLIEGID As String = "019000"
            Dim LogText As String = ""
            LogText += "Old LIEGID=" + LIEGIDUms + vbCrLf
            LogText += "New LIEGID=" + NeueLIEGID + vbCrLf

            ' Liegenschaftsdaten ändern 
            sqlstr = "update t_liegenschaft set liegid='" + NeueLIEGID + "' where liegid='" + LIEGIDUms + "'"
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update Liegenschaft" + vbCrLf
            LogText += "sqlLieg:" + sqlstr
            ' Objektdaten
            sqlstr = "update T_Objekt set liegid='" + NeueLIEGID + "' where liegid='" + LIEGIDUms + "'"
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update Objekt" + vbCrLf
            LogText += "sqlObj:" + sqlstr
            ' brandschutzbuch
            sqlstr = "update t_brandschutz set liegid='" + NeueLIEGID + "' where liegid='" + LIEGIDUms + "'"
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update Brandschutz" + vbCrLf
            LogText += "sqlbrandschutz:" + sqlstr

            ' Buchungen
            sqlstr = "update t_brandschutzBuch set rkv_id='" + NeueLIEGID + "' where rkv_id='" + LIEGIDUms + "'"
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update BrandschutzBuch" + vbCrLf
            LogText += "sqlbrandschutzbuch:" + sqlstr

            'T_Brandschutzbuch_Rundgang
            sqlstr = "update t_brandschutzbuch_rundgang set rkv_id='" + NeueLIEGID + "' where rkv_id='" + LIEGIDUms + "'"
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update t_brandschutzbuch_rundgang" + vbCrLf
            LogText += "sqlbrandschutzbuch_rundgang:" + sqlstr

            sqlstr = "update t_brandschutzbuch_eigenkontrolle set rkv_id='" + NeueLIEGID + "' where rkv_id='" + LIEGIDUms + "'"
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update t_brandschutzbuch_eigenkontrolle" + vbCrLf
            LogText += "sqleigenkontrolle:" + sqlstr

            sqlstr = "update T_Brandschutzbuch_EigenkontrolleVorgesetzter set rkv_id='" + NeueLIEGID + "' where rkv_id='" + LIEGIDUms + "'"
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update T_Brandschutzbuch_EigenkontrolleVorgesetzter" + vbCrLf
            LogText += "sqlvorgesetzter:" + sqlstr

            ' Dokumente rkv_id
            sqlstr = " update  t_doc_ext set " & vbCrLf
            ' Document ids here are compound values that begin with the property id and a dash.
            ' LIKE 'old-%' selects them and REPLACE swaps the id text, so 'OLD-7' becomes 'NEW-7'.
            ' REPLACE acts on every occurrence of the old text within the value, not only on the
            ' prefix.
            sqlstr = sqlstr & "rkv_id = replace(rkv_id,'" & LIEGIDUms & "','" & NeueLIEGID & "')" & vbCrLf
            sqlstr = sqlstr & "where rkv_id like '" & LIEGIDUms & "-%'" & vbCrLf
            ds.ExcecuteNonQuery(sqlstr)
            LogText = LogText & "sqlt_doc_ext:" & sqlstr

            ' Dokumente rkvid
            sqlstr = " update  ixdoc set " & vbCrLf
            sqlstr = sqlstr & "rkvid = replace(rkvid,'" & LIEGIDUms & "','" & NeueLIEGID & "')" & vbCrLf
            sqlstr = sqlstr & "where rkvid like '" & LIEGIDUms & "-%'" & vbCrLf
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update Dokumente" + vbCrLf
            LogText = LogText & "sqlt_ixdoc:" + sqlstr

            ' Termine
            sqlstr = " update  t_fm_termine set " & vbCrLf
            ' Appointment references in zuidtext have the same compound form and are renamed the
            ' same way.
            sqlstr = sqlstr & "zuidtext = replace(zuidtext,'" & LIEGIDUms & "','" & NeueLIEGID & "')" & vbCrLf
            sqlstr = sqlstr & "where zuidtext like '" & LIEGIDUms & "-%'" & vbCrLf
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update Termine" + vbCrLf
            LogText = LogText & "sql termine:" + sqlstr

            ' Eventroot Termine
            sqlstr = "update T_PM_EVROOT" & vbCrLf
            ' Params is XML. It is cast to nvarchar(max) so that REPLACE can work on its text, and
            ' the result is converted back to xml. The WHERE clause reads the first
            ' /Termin/ZUIDText node and compares it exactly with the old id, so rows whose
            ' ZUIDText holds a compound 'old-…' value are not matched here.
            sqlstr = sqlstr & "set Params = convert(xml,replace(CONVERT(nvarchar(max),params),'" & LIEGIDUms & "','" & NeueLIEGID & "'))" & vbCrLf
            sqlstr = sqlstr & "where params.value('(/Termin/ZUIDText)[1]','nvarchar(max)') = '" & LIEGIDUms & "'" & vbCrLf
            ds.ExcecuteNonQuery(sqlstr)
            LogText += "update T_PM_EVROOT" + vbCrLf
            LogText = LogText & "sql t_evroot:" + sqlstr
            ' The collected log text, including every executed SQL statement, is shown in a
            ' progress form for the user to read.
            Dim log As New FProgressform(0, 1000)
            log.Show()
            log.AusgabeText = LogText

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Allgemein), vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Importierung von Excel 
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <remarks></remarks>
    Public Shared Sub InsertGrundstueckeMagMeldatia(ds As TORTERIODataSource)
        Dim xlObject As Object
        Try
            Dim zeilenzahl As Integer = 10
            Dim Pfad As String = "C:\Temp\LIEG_Liegenschaftsliste-Import-RW.xlsx"
            Dim log As String = ""
            ' Excel is driven by COM late binding, so each member access on these Object variables
            ' is resolved at run time.
            xlObject = CreateObject("Excel.Application")
            xlObject.Visible = True
            xlObject.Workbooks.Open(Pfad)
            Dim wb As Object = xlObject.Workbooks(1)
            Dim sheet As Object = xlObject.Worksheets(1)
            Dim ws As Object = sheet.Range("A1")
            ' UsedRange.Value returns a two-dimensional array indexed from 1 in both dimensions.
            ' wa(i, 1) is therefore row i of the first used column, and every later read comes
            ' from this in-memory copy.
            Dim wa As Array = sheet.UsedRange.Value
            Dim Spalte As Integer
            ' The number of rows in the used range: rows 1 to 250 give 250.
            zeilenzahl = UBound(wa, 1) - LBound(wa, 1) + 1
            Spalte = UBound(wa, 2) - LBound(wa, 2) + 1
            log += "Beginn Import" + vbCrLf
            log += "Importierte Zeilen: " + zeilenzahl.ToString + vbCrLf
            Dim progress As New FProgressform(0, zeilenzahl)
            progress.Show()
            Dim tLiegID As String = ""
            ' Rows 1 and 2 are headers. A row with a value in column 1 describes a property. The
            ' following rows, with column 1 empty, list its plots and are attached to the id last
            ' stored in tLiegID. Plot rows that come before the first property row get an empty
            ' tLiegID.
            For i As Integer = 3 To zeilenzahl
                If wa(i, 1) <> String.Empty Then
                    ' Columns 2 to 15 overwrite the existing property with the id from column 1.
                    ' This branch only updates and does not insert.
                    Dim upMan As New InsertUpateManager(ds, "T_liegenschaft")
                    tLiegID = wa(i, 1)
                    upMan.AddDataParameter("objekttyp", wa(i, 2))
                    upMan.AddDataParameter("wirtschaftskoerper", wa(i, 3))
                    upMan.AddDataParameter("strasse", wa(i, 4))
                    upMan.AddDataParameter("hausnr", wa(i, 5))
                    upMan.AddDataParameter("plz", wa(i, 6))
                    upMan.AddDataParameter("ort", wa(i, 7))
                    upMan.AddDataParameter("liegwidmung", wa(i, 8))
                    upMan.AddDataParameter("eigentuemer", wa(i, 9))
                    upMan.AddDataParameter("Besonderes", wa(i, 10))
                    upMan.AddDataParameter("Verkehrswert", wa(i, 11))
                    upMan.AddDataParameter("SACHWERTSCHAETZUNG", wa(i, 12))
                    upMan.AddDataParameter("GRUNDWERT", wa(i, 13))
                    upMan.AddDataParameter("datum", wa(i, 14))
                    upMan.AddDataParameter("gfz", wa(i, 15))
                    upMan.AddWhereParameter("liegid", wa(i, 1))
                    upMan.PerformUpdate()

                    log = log & wa(i, 1) & " wurde aktualisiert (Excelzeile:" & i & ")" & vbCrLf

                Else
                    ' Plot rows use columns 20 to 28, in the order of the variables below.
                    Dim KGName As String = wa(i, 20)
                    Dim KGNummer As String = wa(i, 21)
                    Dim EZ As String = wa(i, 22)
                    Dim gstnr As String = wa(i, 23)
                    Dim anmerkung As String = wa(i, 24)
                    ' Right("00" & value, 5) adds two zeros in front and keeps at most five
                    ' characters: "7" gives "007", "123" gives "00123" and "1234" gives "01234".
                    Dim benutzungsEinheit As String = Right("00" & wa(i, 25), 5)
                    Dim RBenutzungsanteil As String = wa(i, 26)
                    Dim nutzung As String = wa(i, 27)
                    Dim flaeche As String = wa(i, 28)
                    ' gbnr stays 0 when no LDB_TBLGB row has the community name as gbbez. The EZ
                    ' and section rows are then stored under gbnr 0.
                    Dim gbnr As String = 0
                    Dim sQLSTRgb As String = "select * from LDB_TBLGB where gbbez='" & SqlText(KGName) & "'"
                    Dim dt_GB As DataTable = ds.RunQuery(sQLSTRgb)
                    If dt_GB.Rows.Count > 0 Then
                        gbnr = dt_GB.Rows(0).Item("gbnr")
                    End If
                    ' SaveGRST returns True whenever the EZ was new, so this line is logged then,
                    ' whether or not the plot itself was inserted.
                    If SaveGRST(ds, KGNummer:=KGNummer, GSTNR:=gstnr, EZ:=EZ, ADR:="", Anmerkung:=anmerkung, gbnr:=gbnr) Then
                        log = log & "Grundstück/EZ wurde angelegt. GSTNR:" & gstnr & " EZ:" & EZ & vbCrLf

                    End If

                    ' Benutzungsart
                    sQLSTRgb = "select * from LDB_TBLBenuetzArt where BENUETZARTBEZ='" & SqlText(RBenutzungsanteil) & "'"
                    ' The usage type has to exist already. Rows(0) on an empty result raises an
                    ' exception, which ends the whole import through the catch, and that catch
                    ' also quits Excel. RBenutzungsanteil is reused here to hold the BENUETZARTNR
                    ' that was found.
                    RBenutzungsanteil = ds.RunQuery(sQLSTRgb).Rows(0).Item("BENUETZARTNR")

                    ' Nutzung 
                    sQLSTRgb = "select * from LDB_TBLNutzung where NUBEZ='" & SqlText(nutzung) & "'"
                    Dim dt_Nutzung As DataTable = ds.RunQuery(sQLSTRgb)
                    If dt_Nutzung.Rows.Count = 0 Then
                        ' An unknown usage description is added with the next number: the current
                        ' maximum nunr plus one, padded to three characters. A maximum of "41"
                        ' gives "042", and "099" gives "100".
                        Dim maxnunr As String = FMCommon.GetMaxAutoIDFromTable(ds, "LDB_TBLNutzung", "nunr")
                        maxnunr = Right("00" + CStr(CDbl(maxnunr) + 1), 3)
                        Dim nutzSql As String = "insert into LDB_TBLNutzung (nunr,nubez,status,anmerkung) values" & vbCrLf
                        nutzSql = nutzSql & "('" & maxnunr & "','" & SqlText(nutzung) & "','AKT','" & SqlText(nutzung) & "')"
                        ds.RunQuery(nutzSql)
                        ' The row is read again after the insert, and NUNR is taken from what was
                        ' stored.
                        dt_Nutzung = ds.RunQuery(sQLSTRgb)
                        nutzung = dt_Nutzung.Rows(0).Item("NUNR").ToString()
                    Else
                        nutzung = dt_Nutzung.Rows(0).Item("NUNR")
                    End If
                    ' flaeche is a string passed to an Integer parameter, so VB converts it on the
                    ' call. A non-numeric area raises an exception at this point.
                    InsertGSTBenAbschn(ds, KGNummer, gstnr, EZ, benutzungsEinheit, nutzung, RBenutzungsanteil, flaeche, "", "", gbnr)
                    ' The plot-to-property assignment is inserted only if this combination of
                    ' kgnr, eznr, gstnr and liegid is missing, so running the import again does
                    ' not duplicate it.
                    Dim sqlstr As String = "select * from T_LIEG_ZUW_GRST where kgnr='" & SqlText(KGNummer) & "' and eznr='" & SqlText(EZ) & "' and gstnr='" & SqlText(gstnr) & "' and liegid='" & SqlText(tLiegID) & "'"
                    Dim t_LAdt As DataTable = ds.RunQuery(sqlstr)
                    If t_LAdt.Rows.Count = 0 Then
                        Dim upMan As New InsertUpateManager(ds, "T_LIEG_ZUW_GRST")
                        upMan.AddDataParameter("kgnr", KGNummer)
                        upMan.AddDataParameter("eznr", EZ)
                        upMan.AddDataParameter("gstnr", gstnr)
                        upMan.AddDataParameter("liegid", tLiegID)
                        upMan.PerformInsert()
                    End If

                End If
            Next
            log += "Import durch" + vbCrLf
            progress.AusgabeText = log
            MsgBox("import erfolgreich")
            ' Excel is quit only after the whole loop. On an error, the catch quits it before the
            ' message is shown.
            xlObject.Quit()

        Catch ex As Exception
            If xlObject IsNot Nothing Then xlObject.Quit()

            TORTERIO.LogHandler.ShowError(GetType(Allgemein), vbCrLf & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Inserts the plot if missing, then the EZ. The result reflects only the EZ insert. An
    ''' error is passed on to the caller, which shows it and skips what depends on the plot.
    ''' </summary>
    Public Shared Function SaveGRST(ds As TORTERIODataSource, KGNummer As String, GSTNR As String, EZ As String, ADR As String, Anmerkung As String, gbnr As String) As Boolean
        InsertGST(ds, KGNummer, GSTNR, EZ, ADR, Anmerkung)
        ' InsertEZ is given an empty description, so EZ rows created through this path always have
        ' an empty EZBEZ.
        Return InsertEZ(ds, gbnr, EZ, "")
    End Function
    ''' <summary>
    ''' Renumbers districts and municipalities from a sheet that has the old community code in
    ''' column 3 and the new one in column 4. It is declared as a Function but never sets a return
    ''' value, so callers receive Nothing.
    ''' </summary>
    Public Shared Function UpdateBezirke(ds As TORTERIODataSource)

        Dim xlObject As Object
        Try

            Dim zeilenzahl As Integer = 10
            Dim Pfad As String = "C:\TEMP\Liste_Gemeinde-Bezirk_2017.xls"
            Dim log As String = ""
            xlObject = CreateObject("Excel.Application")
            xlObject.Visible = True
            xlObject.Workbooks.Open(Pfad)
            Dim wb As Object = xlObject.Workbooks(1)
            Dim sheet As Object = xlObject.Worksheets(1)
            Dim ws As Object = sheet.Range("A1")
            Dim wa As Array = sheet.UsedRange.Value
            Dim Spalte As Integer
            zeilenzahl = UBound(wa, 1) - LBound(wa, 1) + 1
            Spalte = UBound(wa, 2) - LBound(wa, 2) + 1
            log += "Beginn Import" + vbCrLf
            log += "Update Zeilen: " + zeilenzahl.ToString + vbCrLf
            Dim progress As New FProgressform(0, zeilenzahl)
            progress.Show()
            ' Row 1 is the header. Rows whose old and new codes are equal are skipped, and two
            ' empty cells also compare as equal.
            For i As Integer = 2 To zeilenzahl
                If wa(i, 3) <> wa(i, 4) Then
                    Dim c As String = wa(i, 3)
                    Dim n As String = wa(i, 4)
                    Dim sqlstr As String = ""
                    sqlstr = sqlstr & "update LDB_TAGEM " & vbCrLf
                    ' The new code is split by position. Characters 2 and 3 become BEZNR and the
                    ' last two become GEMNR, while BDLNR keeps its stored value. A new code
                    ' "ABCDE" gives BEZNR "BC" and GEMNR "DE".
                    sqlstr = sqlstr & vbTab & "set GEMNR=RIGHT('" & SqlText(n) & "',2)," & vbCrLf
                    sqlstr = sqlstr & vbTab & "BEZNR = SUBSTRING('" & SqlText(n) & "',2,2)" & vbCrLf
                    ' Rows are found by joining the three stored parts and comparing the result
                    ' with the old code as a whole.
                    sqlstr = sqlstr & vbTab & "where BDLNR + BEZNR + GEMNR = '" & SqlText(c) & "'" & vbCrLf
                    ds.ExcecuteNonQuery(sqlstr)
                    log = log & "LDB_TAGEM Änderung von " & c & " auf " & n & vbCrLf

                    ' LDB_TBLKG
                    sqlstr = "update LDB_TBLKG " & vbCrLf
                    sqlstr = sqlstr & vbTab & "set GEMNR=RIGHT('" & SqlText(n) & "',2)," & vbCrLf
                    sqlstr = sqlstr & vbTab & "BEZNR = SUBSTRING('" & SqlText(n) & "',2,2)" & vbCrLf
                    sqlstr = sqlstr & vbTab & "where BDLNR + BEZNR + GEMNR = '" & SqlText(c) & "'" & vbCrLf
                    ds.ExcecuteNonQuery(sqlstr)
                    log = log & "LDB_TBLKG Änderung von " & c & " auf " & n & vbCrLf
                End If
            Next
            log += "Import durch" + vbCrLf
            progress.AusgabeText = log
            MsgBox("import erfolgreich")
            xlObject.Quit()

        Catch ex As Exception
            If xlObject IsNot Nothing Then xlObject.Quit()

            TORTERIO.LogHandler.ShowError(GetType(Allgemein), vbCrLf & ex.Message, ex)
        End Try
    End Function

    Public Shared Sub UpdateJALLERIXDokumente(ds As TORTERIODataSource)
        Try
            Dim ausgabe As String = ""
            Dim FilePath As String = "C:\tmp\JALLERIX\siemensstrasse dokumnte.xlsx"
            ' ExcelPackage reads the file directly without starting Excel, and Using disposes of
            ' it when the loop finishes or throws.
            Using package = New ExcelPackage(New FileInfo(FilePath))
                Dim Sheet = package.Workbook.Worksheets(1)
                ' Row 1 is the header. Dimension.End.Row is the last row that holds content.
                For i As Integer = 2 To Sheet.Dimension.End.Row
                    Dim newHID As String = CStr(Sheet.Cells(i, 9).Value)
                    ' Column 9 holds the new HID, column 10 the new key value and column 1 the
                    ' document id. ixdoc is matched by id and t_doc_ext by docid, both with the
                    ' same column-1 value, so both tables receive the HID for the same document.
                    If newHID <> String.Empty Then
                        Dim upManDoc As New InsertUpateManager(ds, "ixdoc")
                        upManDoc.AddDataParameter("hid", newHID)
                        upManDoc.AddDataParameter("key_value", Sheet.Cells(i, 10).Value)
                        upManDoc.AddWhereParameter("id", Sheet.Cells(i, 1).Value)
                        upManDoc.PerformUpdate()

                        Dim upManExt As New InsertUpateManager(ds, "t_doc_ext")
                        upManExt.AddDataParameter("rkv_id", newHID)
                        upManExt.AddWhereParameter("docid", Sheet.Cells(i, 1).Value)
                        upManExt.PerformUpdate()
                    Else
                        ' Rows without a new HID are left unchanged. They are listed together in
                        ' one message window once the sheet has been processed.
                        ausgabe += "keine neue HID in Zeile " & i & vbCrLf
                    End If
                Next


            End Using
            If ausgabe <> String.Empty Then
                FMCommon.ShowMeldungsFenster(ausgabe, 800, 600, "Information Update ")
            End If
            MsgBox("durch")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Allgemein), "Fehler beim Update" & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Public Shared Sub ExcelSheetToTable(excelPackage As ExcelPackage, sheetName As String, table As DataTable, firstDataRow As Integer)
        If Not table.Columns.Contains("ExcelRow") Then table.Columns.Add("ExcelRow")
        Dim sheet = excelPackage.Workbook.Worksheets(sheetName)
        table.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Adds a plot to LDB_TBLGrundstueck unless a row with the same kgnr, gstnr and eznr exists. It
    ''' returns True only when it inserted. An existing row is left as it is, even if the address or
    ''' note differ.
    ''' </summary>
    Public Shared Function InsertGST(ds As TORTERIODataSource, kgnr As String, gstnr As String, eznr As String, adresse As String, anmerkung As String) As Boolean
        Dim sqlstr As String = "select * from LDB_TBLGrundstueck where kgnr='" & SqlText(kgnr) & "' and gstnr='" & SqlText(gstnr) & "' and eznr='" & SqlText(eznr) & "'"
        Dim gstDat As DataTable = ds.RunQuery(sqlstr)
        If gstDat.Rows.Count = 0 Then
            Dim upMan As New InsertUpateManager(ds, "LDB_TBLGrundstueck")
            upMan.AddDataParameter("KGNR", kgnr)
            upMan.AddDataParameter("GSTNR", gstnr)
            upMan.AddDataParameter("EZNR", eznr)
            upMan.AddDataParameter("GSTADR", adresse)
            upMan.AddDataParameter("ANMERKUNG", anmerkung)
            upMan.PerformInsert()
            Return True
        Else
            Return False
        End If
    End Function
    ' Einfügen der Einlageziffer
    Public Shared Function InsertEZ(ds As TORTERIODataSource, gbnr As String, ByVal eznr As String, ByVal bezeichnung As String) As Boolean
        ' An EZ is identified by gbnr and eznr together. True means a new LDB_TBLEZ row was
        ' written, and False means one already existed and was not touched.
        Dim sqlstr As String = "Select * from ldb_tblez where gbnr='" & SqlText(gbnr) & "' and eznr='" & SqlText(eznr) & "' "
        Dim dtCount As DataTable = ds.RunQuery(sqlstr)
        If dtCount.Rows.Count = 0 Then
            Dim upMan As New InsertUpateManager(ds, "LDB_TBLEZ")
            upMan.AddDataParameter("GBNR", gbnr)
            upMan.AddDataParameter("EZNR", eznr)
            upMan.AddDataParameter("EZBEZ", bezeichnung)
            upMan.PerformInsert()
            Return True
        Else
            Return False
        End If
    End Function
    ' Einfügen von Grundstücksabschnitten
    Public Shared Sub InsertGSTBenAbschn(ds As TORTERIODataSource, kgnr As String, gstnr As String, eznr As String, abschnNr As String, nunr As String, benArt As String, flaeche As Integer, g As String, vermessung As String, GBNR As String)
        ' A section is identified by kgnr, eznr, gstnr and ABSCHNNR, and gbnr plays no part in the
        ' check. An existing section keeps its area and usage, so changed values from the source
        ' are not written.
        Dim sqlstr As String = "select * from LDB_TBLBenuetzAbschn where kgnr='" & SqlText(kgnr) & "' and eznr='" & SqlText(eznr) & "' and ABSCHNNR='" & SqlText(abschnNr) & "' and gstnr='" & SqlText(gstnr) & "'"
        Dim bgDat As DataTable = ds.RunQuery(sqlstr)
        If bgDat.Rows.Count = 0 Then
            Dim upMan As New InsertUpateManager(ds, "LDB_TBLBenuetzAbschn")
            upMan.AddDataParameter("KGNR", kgnr)
            upMan.AddDataParameter("GSTNR", gstnr)
            upMan.AddDataParameter("EZNR", eznr)
            upMan.AddDataParameter("ABSCHNNR", abschnNr)
            upMan.AddDataParameter("FLAECHE", flaeche)
            upMan.AddDataParameter("NUNR", nunr)
            upMan.AddDataParameter("BENUETZARTNR", benArt)
            upMan.AddDataParameter("G", g)
            upMan.AddDataParameter("VERMESSUNG", vermessung)
            upMan.AddDataParameter("gbnr", GBNR)
            upMan.PerformInsert()
        End If
    End Sub

    ''' <summary>
    ''' Makes sure an LDB_TBLGB row exists for GBNR, storing the given description, the cadastral
    ''' number and the current time. It returns True both after inserting and when the row was
    ''' already there. False comes only after an exception, which is shown to the user first.
    ''' </summary>
    Public Shared Function InsertGrundbuch(ds As TORTERIODataSource, GBNR As String, GBBezeichnung As String, KGNR As String) As Boolean
        Try
            Dim sqlstr As String = "select * from LDB_TBLGB where gbnr='" & SqlText(GBNR) & "'"
            Dim gbDat As DataTable = ds.RunQuery(sqlstr)
            If gbDat.Rows.Count = 0 Then

                Dim upMan As New InsertUpateManager(ds, "LDB_TBLGB")
                upMan.AddDataParameter("KGNR", KGNR)
                upMan.AddDataParameter("GBNR", GBNR)
                upMan.AddDataParameter("gbbez", GBBezeichnung)
                upMan.AddDataParameter("sysdate", Now())
                upMan.PerformInsert()

            End If
            Return True
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Allgemein), "Fehler beim Einfügen von einem Grundbucheintrag " & vbCrLf & ex.Message, ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Grundstücksimport für VELDATEC
    ''' 1. Überprüfung des Excels
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function VELDATEC_UeberpruefungDaten(ds As TORTERIODataSource)
        Dim log As String = ""
        Try
            Dim xlObject As Object
            Dim zeilenzahl As Integer = 10
            Dim Pfad As String = "D:\Firma\SOLBEFEN\ImportGrundstuecke.xlsx"

            ' Sheet 1 of the workbook is read, and the data begins in row 3.
            xlObject = CreateObject("Excel.Application")
            xlObject.Visible = True
            xlObject.Workbooks.Open(Pfad)
            Dim wb As Object = xlObject.Workbooks(1)
            Dim sheet As Object = xlObject.Worksheets(1)
            Dim ws As Object = sheet.Range("A1")
            Dim wa As Array = sheet.UsedRange.Value
            Dim Spalte As Integer
            zeilenzahl = UBound(wa, 1) - LBound(wa, 1) + 1
            Spalte = UBound(wa, 2) - LBound(wa, 2) + 1
            ' Excel is closed right after reading, because the used range is already copied into
            ' wa and the checks below only query the database.
            xlObject.Quit()

            log += "Beginn Import" + vbCrLf
            log += "Importierte Zeilen: " + zeilenzahl.ToString + vbCrLf
            Dim progress As New FProgressform(0, zeilenzahl)
            progress.Show()

            ' Only the community name in column 14 is checked. Rows are reported, not changed.
            For i As Integer = 3 To zeilenzahl
                Dim KGNR As String = "3" & wa(i, 4)
                Dim KGNAME As String = wa(i, 14)

                ' Überprüfung der Daten
                Dim sqlstr As String = "select * from ldb_tblkg where kgbez like '%" & SqlText(KGNAME) & "%'"
                Dim kgDat As DataTable = ds.RunQuery(sqlstr)
                If kgDat.Rows.Count = 0 Then
                    log += "KGName ist nicht in der Liste vorhanden (" & KGNAME & ")" + vbCrLf

                End If

            Next
            log += "Überprüfung durch" + vbCrLf
            ' The result of the check is shown in the progress form. This routine writes nothing
            ' to the database.
            progress.AusgabeText = log
            MsgBox("Überprüfung erfolgreich")
            xlObject.Quit()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Allgemein), "Fehler beim Grundstücksimport " & vbCrLf & ex.Message, ex)
        End Try


    End Function


    ''' <summary>
    ''' Grundstücksimport durchführen
    ''' Hinzufügen von Liegenschaftsdaten +  T_LIEG_ZUW_GRST Eintrag (zuweisung) + 
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function InsertGrundstueckVELDATEC(ds As TORTERIODataSource)
        Dim log As String = ""
        Dim xlObject As Object = Nothing
        Try
            Dim zeilenzahl As Integer = 10
            Dim Pfad As String = "C:\Temp\fehlende Liegenschaftsdaten.xlsx"

            ' Excel is used only to copy the used range into wa and is quit before any database
            ' work begins.
            xlObject = CreateObject("Excel.Application")
            xlObject.Visible = True
            xlObject.Workbooks.Open(Pfad)
            Dim wb As Object = xlObject.Workbooks(1)
            Dim sheet As Object = xlObject.Worksheets(1)
            Dim ws As Object = sheet.Range("A1")
            Dim wa As Array = sheet.UsedRange.Value
            Dim Spalte As Integer
            zeilenzahl = UBound(wa, 1) - LBound(wa, 1) + 1
            Spalte = UBound(wa, 2) - LBound(wa, 2) + 1
            xlObject.Quit()

            log += "Beginn Import" + vbCrLf
            log += "Importierte Zeilen: " + zeilenzahl.ToString + vbCrLf
            Dim progress As New FProgressform(0, zeilenzahl)
            progress.Show()
            Dim liegID As String = ""
            For i As Integer = 3 To zeilenzahl
                ' "3" is put in front of the value in column 4 to form the property id. That id is
                ' used for the property row and for every plot assignment from this sheet row.
                liegID = "3" & wa(i, 4)


                ' LIEGENSCHAFT 
                Dim sqlstr2 As String = "select * from t_liegenschaft where liegid='" & SqlText(liegID) & "'"
                Dim checkLieg As DataTable = ds.RunQuery(sqlstr2)
                If checkLieg.Rows.Count = 0 Then
                    ' check for Katastralgemeinde und alle daten
                    Dim sqlstr5 As String = "select * from __Bezirke where right('00' + kgnr,5)='" & SqlText(wa(i, 16)) & "'"
                    Dim checkOrt As DataTable = ds.RunQuery(sqlstr5)
                    ' Without a matching community the property is not created. The plots of this
                    ' row are still processed below and assigned to the id.
                    If checkOrt.Rows.Count = 0 Then
                        log += "Zu der Katastralgemeinde gibt es keine Eintrag (" & wa(i, 14) & "/" & wa(i, 16) & ")"
                    Else
                        ' The postal code and place name come from __Bezirke, not from the sheet.
                        InsertLiegenschaft(ds, tLiegID:=liegID, Wirtschaftskoerper:=wa(i, 7), Objekttyp:=wa(i, 3), strasse:=wa(i, 10), hausnr:="", Katastralgemeindename:=wa(i, 14), PLZ:=checkOrt.Rows(0).Item("PLZGemeinde"), Ort:=checkOrt.Rows(0).Item("ortsgemeinde"))
                        log += "die Liegenschaft (" & liegID & ") ist NICHT in der Datenbank vorhanden --> wurde angelegt" + vbCrLf

                        ' die Anmerkung aus dem Excel eingeben!
                        sqlstr2 = "update t_liegenschaft set anmerkung='" & SqlText(wa(i, 12)) & "', sap_anlagen_nr='" & SqlText(wa(i, 6)) & "' where liegid='" & SqlText(liegID) & "' "
                        ds.ExcecuteNonQuery(sqlstr2)
                    End If
                Else
                    sqlstr2 = "update t_liegenschaft set anmerkung='" & SqlText(wa(i, 12)) & "', sap_anlagen_nr='" & SqlText(wa(i, 6)) & "' where liegid='" & SqlText(liegID) & "' "
                    ds.ExcecuteNonQuery(sqlstr2)
                    log += "die Liegenschaft (" & liegID & ") ist in der Datenbank vorhanden" + vbCrLf
                End If


                '----------------------- Grundstücksdaten -----------------------------------'

                Dim _gbnr As String = wa(i, 16)
                Dim _kgnr As String = wa(i, 16)
                Dim _kgname As String = wa(i, 14)
                Dim _eznr As String = wa(i, 23)
                Dim _gstnr As String = wa(i, 30)
                ' The note joins columns 51 and 52 with a space, so it is a single space when both
                ' cells are empty.
                Dim _anmerkung As String = wa(i, 51) & " " & wa(i, 52)
                Dim _abschnitt As String = "01"
                Dim _art As String = "00"
                Dim _nutzung As String = wa(i, 45)
                Dim _flaeche As String = wa(i, 37)

                ' The first plot is imported without checking its columns, unlike the other five.
                ' log is passed ByRef, so the helper's messages are added to this log.
                InsertGrundstuecksdaten(ds, log, liegID, _gbnr, _kgname, _kgnr, _gstnr, _eznr, _anmerkung, _nutzung, _abschnitt, _art, _flaeche)

                '1.
                _gbnr = wa(i, 17)
                _kgnr = wa(i, 17)
                _eznr = wa(i, 24)
                _gstnr = wa(i, 31)
                _nutzung = wa(i, 46)
                _flaeche = wa(i, 38)
                ' An empty cell comes back as Nothing, which VB's string comparison treats as
                ' equal to String.Empty, so missing extra plots are skipped.
                If _gbnr <> String.Empty Then
                    InsertGrundstuecksdaten(ds, log, liegID, _gbnr, _kgname, _kgnr, _gstnr, _eznr, _anmerkung, _nutzung, _abschnitt, _art, _flaeche)
                End If


                '2.
                _gbnr = wa(i, 18)
                _kgnr = wa(i, 18)
                _eznr = wa(i, 25)
                _gstnr = wa(i, 32)
                _nutzung = wa(i, 47)
                _flaeche = wa(i, 39)
                If _gbnr <> String.Empty Then
                    InsertGrundstuecksdaten(ds, log, liegID, _gbnr, _kgname, _kgnr, _gstnr, _eznr, _anmerkung, _nutzung, _abschnitt, _art, _flaeche)
                End If

                '3.
                _gbnr = wa(i, 19)
                _kgnr = wa(i, 19)
                _eznr = wa(i, 26)
                _gstnr = wa(i, 33)
                _nutzung = wa(i, 48)
                _flaeche = wa(i, 40)
                If _gbnr <> String.Empty Then
                    InsertGrundstuecksdaten(ds, log, liegID, _gbnr, _kgname, _kgnr, _gstnr, _eznr, _anmerkung, _nutzung, _abschnitt, _art, _flaeche)
                End If

                '4
                _gbnr = wa(i, 20)
                _kgnr = wa(i, 20)
                _eznr = wa(i, 27)
                _gstnr = wa(i, 34)
                _nutzung = wa(i, 49)
                _flaeche = wa(i, 41)
                If _gbnr <> String.Empty Then
                    InsertGrundstuecksdaten(ds, log, liegID, _gbnr, _kgname, _kgnr, _gstnr, _eznr, _anmerkung, _nutzung, _abschnitt, _art, _flaeche)
                End If

                '5
                _gbnr = wa(i, 21)
                _kgnr = wa(i, 21)
                _eznr = wa(i, 28)
                _gstnr = wa(i, 35)
                _nutzung = wa(i, 50)
                _flaeche = wa(i, 42)
                If _gbnr <> String.Empty Then
                    InsertGrundstuecksdaten(ds, log, liegID, _gbnr, _kgname, _kgnr, _gstnr, _eznr, _anmerkung, _nutzung, _abschnitt, _art, _flaeche)
                End If

            Next
            log += "Import durch" + vbCrLf
            progress.AusgabeText = log
            MsgBox("import erfolgreich")
            xlObject.Quit()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Allgemein), "Fehler beim Grundstücksimport " & vbCrLf & ex.Message, ex)
            If xlObject IsNot Nothing Then xlObject.Quit()
        End Try


    End Function


    ''' <summary>
    ''' Inserts a minimal property row with the house number left empty and the owner set to
    ''' "**ND**". Errors are shown and swallowed, and no value is returned, so the caller carries on
    ''' either way.
    ''' </summary>
    Public Shared Function InsertLiegenschaft(ds As TORTERIODataSource, tLiegID As String, Wirtschaftskoerper As String, Objekttyp As String, strasse As String, hausnr As String, Katastralgemeindename As String, PLZ As String, Ort As String)
        Try
            Dim upMan As New InsertUpateManager(ds, "T_Liegenschaft")
            upMan.AddDataParameter("liegid", tLiegID)
            upMan.AddDataParameter("Objekttyp", Objekttyp)
            upMan.AddDataParameter("Wirtschaftskoerper", Wirtschaftskoerper)
            ' An empty street, or one read from an empty cell as Nothing, is stored as "keine
            ' Adresse".
            If strasse <> String.Empty Then
                upMan.AddDataParameter("strasse", strasse)
                upMan.AddDataParameter("hausnr", "")
            Else
                upMan.AddDataParameter("strasse", "keine Adresse")
                upMan.AddDataParameter("hausnr", "")
            End If
            upMan.AddDataParameter("plz", PLZ)
            upMan.AddDataParameter("ort", Ort)
            upMan.AddDataParameter("eigentuemer", "**ND**")
            upMan.PerformInsert()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Allgemein), "Fehler beim Insert der Liegenschaft " & vbCrLf & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Runs the per-plot chain for one property: Grundbuch entry, plot and EZ, usage section, and
    ''' property assignment. tLog is ByRef, so the caller's log grows. An exception is shown and
    ''' ends only this plot, and the caller's loop then moves on to the next one.
    ''' </summary>
    Public Shared Sub InsertGrundstuecksdaten(ds As TORTERIODataSource, ByRef tLog As String, tLIEGID As String, tGBNR As String, tKGname As String, tKGNR As String, tGSTNR As String, tEZ As String, tAnmerkung As String, tNutzung As String, tAbschnitt As String, tArt As String, tFlaeche As String)
        Try

            ' The community name is stored as the Grundbuch description. Because InsertGrundbuch
            ' also returns True for an entry that already exists, this line is logged for every
            ' plot that gets this far without an error.
            If InsertGrundbuch(ds, tGBNR, tKGname, tKGNR) Then
                tLog = tLog & "Eintrag in Grundbuch erfolgreich(" & tGBNR & ")" + vbCrLf
            End If

            If SaveGRST(ds, tKGNR, tGSTNR, tEZ, "", tAnmerkung, tGBNR) Then
                tLog = tLog & "Grundstück/EZ wurde angelegt. GSTNR:" & tGSTNR & " EZ:" & tEZ & vbCrLf
            End If

            ' Nutzung 
            Dim sqlstr2 As String = "select * from LDB_TBLNutzung where NUBEZ='" & SqlText(tNutzung) & "'"
            Dim nuFaDat As DataTable = ds.RunQuery(sqlstr2)

            ' When the description is unknown, it is logged and tNutzung keeps the description
            ' text. That text is then stored as NUNR in the section row.
            If nuFaDat.Rows.Count = 0 Then
                tLog = tLog & "Nutzung ist nicht vorhanden(" & tNutzung & ")" + vbCrLf
            Else
                tNutzung = nuFaDat.Rows(0).Item("NUNR")
            End If

            ' tFlaeche is converted to Integer on this call. A non-numeric area raises an
            ' exception, which the catch below reports.
            InsertGSTBenAbschn(ds, tKGNR, tGSTNR, tEZ, tAbschnitt, tNutzung, tArt, tFlaeche, "", "", tGBNR)

            ' The assignment row is added only once for each combination of kgnr, eznr, gstnr and
            ' liegid.
            Dim sqlstr As String = "select * from T_LIEG_ZUW_GRST where kgnr='" & SqlText(tKGNR) & "' and eznr='" & SqlText(tEZ) & "' and gstnr='" & SqlText(tGSTNR) & "' and liegid='" & SqlText(tLIEGID) & "'"
            Dim t_LAdt As DataTable = ds.RunQuery(sqlstr)
            If t_LAdt.Rows.Count = 0 Then
                Dim upMan As New InsertUpateManager(ds, "T_LIEG_ZUW_GRST")
                upMan.AddDataParameter("kgnr", tKGNR)
                upMan.AddDataParameter("eznr", tEZ)
                upMan.AddDataParameter("gstnr", tGSTNR)
                upMan.AddDataParameter("liegid", tLIEGID)
                upMan.PerformInsert()
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Allgemein), "Fehler bei Einfügen " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Für Präsentation Mag Demo 
    ''' </summary>
    '''  <param name="ds"></param>
    ''' <returns></returns>
    '''<remarks></remarks>
    Public Shared Function PraesentationMagDemo(ds As TORTERIODataSource)
        Try
            Dim sql As String
            Dim maxMD As Integer

            ' Every property is deleted first, so each run rebuilds T_liegenschaft from scratch.
            ' The plot, EZ, section and assignment tables are not cleared.
            Dim sqlstr As String = "delete from t_liegenschaft"

            ds.ExcecuteNonQuery(sqlstr)
            ' One property is created for each distinct combination of Wirtschaftseinheit,
            ' kgnummer and kgname.
            sql = "select distinct Wirtschaftseinheit,kgnummer,kgname from _Grundstuecke01"
            Dim t_dt As DataTable = ds.RunQuery(sql)
            maxMD = 1
            For Each dr As DataRow In t_dt.Rows
                Dim upMan As New InsertUpateManager(ds, "T_liegenschaft")
                ' Ids are counted from 1 and padded to six digits: 1 gives "000001" and 42 gives
                ' "000042".
                Dim liegenschaftsID As String = Right("0000000" & maxMD, 6)
                upMan.AddDataParameter("liegid", liegenschaftsID)
                upMan.AddDataParameter("wirtschaftskoerper", dr("Wirtschaftseinheit"))
                ' Postal code, place and street are fixed values, and the community name is stored
                ' in Hausnr.
                upMan.AddDataParameter("PLZ", 4020)
                upMan.AddDataParameter("Ort", "Zalvitro")
                upMan.AddDataParameter("strasse", "Zalvitro")
                upMan.AddDataParameter("Hausnr", dr("kgname"))
                upMan.PerformInsert()
                maxMD = maxMD + 1
            Next
            sql = "select * from _Grundstuecke01"
            t_dt = ds.RunQuery(sql)
            ' For Each evaluates t_dt.Rows once, so assigning new query results to t_dt inside the
            ' loop does not change the rows being walked.
            For Each dr As DataRow In t_dt.Rows
                Dim kgname As String = dr("kgname")
                Dim KGNummer As String = dr("kgnummer")
                ' Every plot in this run gets EZ 100.
                Dim EZ As String = 100
                Dim GSTNR As String = dr("grstnr")
                Dim gstadresse As String = dr("name2")
                Dim Hauptwidmung As String = dr("Hauptwidmung")
                Dim Nutzung As String = dr("Nutzung")
                Dim flaeche As String = dr("nutzflaeche")
                Dim tliegid As String = ""
                Dim sqlstr_liegid As String = "select * from t_liegenschaft where wirtschaftskoerper = '" & SqlText(dr("wirtschaftseinheit")) & "'"
                ' The property is found by Wirtschaftseinheit alone, and the first row returned is
                ' used. When one Wirtschaftseinheit produced several properties for different
                ' communities, it is unspecified which one receives the plot. No match raises an
                ' exception that stops the whole run.
                tliegid = ds.RunQuery(sqlstr_liegid).Rows(0).Item("liegid")
                Dim GBNR As String = 0
                sql = "select * from LDB_TBLGB where gbbez='" & SqlText(kgname) & "'"
                t_dt = ds.RunQuery(sql)
                ' The Grundbuch number comes from LDB_TBLGB through the community name, and the
                ' cadastral number is used when no entry is found.
                If t_dt.Rows.Count > 0 Then
                    GBNR = t_dt.Rows(0).Item("gbnr")
                Else
                    GBNR = KGNummer
                End If

                SaveGRST(ds, KGNummer:=KGNummer, GSTNR:=GSTNR, EZ:=EZ, ADR:="", Anmerkung:=gstadresse, gbnr:=GBNR)

                ' Benutzungsart
                sql = "select * from LDB_TBLBenuetzArt where BENUETZARTBEZ='" & SqlText(Hauptwidmung) & "'"
                Dim dt_BA As DataTable = ds.RunQuery(sql)
                ' Unlike the spreadsheet import, an unknown usage type does not stop the run.
                ' Hauptwidmung keeps its text, and that text is stored as the type number.
                If dt_BA.Rows.Count <> 0 Then
                    Hauptwidmung = dt_BA.Rows(0).Item("BENUETZARTNR")
                End If

                ' Nutzung 
                sql = "select * from LDB_TBLNutzung where NUBEZ='" & SqlText(Nutzung) & "'"
                Dim dt_Nutzung As DataTable = ds.RunQuery(sql)
                If dt_Nutzung.Rows.Count = 0 Then
                    ' New usages are numbered as in the spreadsheet import, with the maximum plus
                    ' one padded to three characters.
                    Dim maxnunr As String = FMCommon.GetMaxAutoIDFromTable(ds, "LDB_TBLNutzung", "nunr")
                    maxnunr = Right("00" + CStr(CDbl(maxnunr) + 1), 3)
                    Dim nutzSql As String = "insert into LDB_TBLNutzung (nunr,nubez,status,anmerkung) values" & vbCrLf
                    nutzSql = nutzSql & "('" & maxnunr & "','" & SqlText(Nutzung) & "','AKT','" & SqlText(Nutzung) & "')"
                    ds.RunQuery(nutzSql)
                    dt_Nutzung = ds.RunQuery(sql)
                    Nutzung = dt_Nutzung.Rows(0).Item("NUNR").ToString()
                Else
                    Nutzung = dt_Nutzung.Rows(0).Item("NUNR")
                End If

                ' Abschnitt suchen
                Dim sql_BenutzAbschn As String = "select * from LDB_TBLBenuetzAbschn where kgnr='" & SqlText(KGNummer) & "' and eznr='" & SqlText(EZ) & "' and gstnr='" & SqlText(GSTNR) & "'"
                Dim dt_BenutzAbschn As DataTable = ds.RunQuery(sql_BenutzAbschn)
                Dim abschn As String = ""
                ' Sections are numbered by counting the existing ones for this community, EZ and
                ' plot. None gives "00001" and one gives "00002". Because & binds more loosely
                ' than +, the count is incremented before it is joined, so a count of 9 gives
                ' "000010", which has six characters.
                If dt_BenutzAbschn.Rows.Count = 0 Then
                    abschn = "00001"
                Else
                    abschn = "0000" & dt_BenutzAbschn.Rows.Count + 1
                End If

                InsertGSTBenAbschn(ds, KGNummer, GSTNR, EZ, abschn, Nutzung, Hauptwidmung, flaeche, "", "", GBNR)
                ' T_LIEG_ZUW_GRST Eintrag (zuweisung) 
                Dim sqlZuweisung As String = "select * from T_LIEG_ZUW_GRST where kgnr='" & SqlText(KGNummer) & "' and eznr='" & SqlText(EZ) & "' and gstnr='" & SqlText(GSTNR) & "' and liegid='" & SqlText(tliegid) & "'"
                Dim t_LAdt As DataTable = ds.RunQuery(sqlZuweisung)
                If t_LAdt.Rows.Count = 0 Then
                    Dim upMan As New InsertUpateManager(ds, "T_LIEG_ZUW_GRST")
                    upMan.AddDataParameter("kgnr", KGNummer)
                    upMan.AddDataParameter("eznr", EZ)
                    upMan.AddDataParameter("gstnr", GSTNR)
                    upMan.AddDataParameter("liegid", tliegid)
                    upMan.PerformInsert()
                End If

            Next
            MsgBox("Durch")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Allgemein), " " & vbCrLf & ex.Message, ex)
        End Try
    End Function


#Region "Import Gemdat"
    Public Shared Sub ImmportGemDatDatenQuabeno(ds As TORTERIODataSource)

        Try
            Dim importPfad As String = "D:\Firma\Quabeno\Export_267_07-04-2016"
            ' Files in the import folder are filtered by name. Excluded names are never analysed,
            ' and when IncludedFiles has entries, only those files go on to analysis and import.
            Dim Excludefiles As New List(Of String)
            Excludefiles.Add("OG267_col.txt")
            Excludefiles.Add("OG267_tab.txt")

            Dim IncludedFiles As New List(Of String)
            IncludedFiles.Add("OG267_DN.txt")
            IncludedFiles.Add("OG267_ABTEILUNG.txt")
            IncludedFiles.Add("OG267_BERUF.txt")
            IncludedFiles.Add("OG267_DN_ERREICHBAR.txt")
            IncludedFiles.Add("OG267_DNKST.txt")
            IncludedFiles.Add("OG267_KST.txt")
            IncludedFiles.Add("OG267_EINTRITT.txt")
            Dim filenameCOL As String = "OG267_col.txt"
            Dim startimport = Now()
            LogInfo("Beginn Import")
            Dim pruefungBestanden As Integer = 0
            Dim pruefungNichtBestanden As Integer = 0
            Dim keinDaten As Integer = 0
            Dim AnalyseCol As New Dictionary(Of String, AnalyseHeader)

            Dim header As String()
            ' The column description file is read in full. Its lines give the table name, column
            ' name and data type in fixed-width fields.
            Dim spalten As String() = File.ReadAllLines(importPfad & "\" & filenameCOL)

            ' Colum anschauen
            Dim sqlstr As String = "Delete from DI_GEMDAT.TableColNames"
            ds.ExcecuteNonQuery(sqlstr)

            For i As Integer = 0 To spalten.Length - 1
                Select Case i
                    ' Zeile 1
                    Case 1
                    Case 2
                        header = spalten(i).Split("|")
                        Dim x1 As Integer = header(1).Length
                        Dim x2 As Integer = header(2).Length
                        Dim x3 As Integer = header(3).Length

                    Case Is >= 3
                        Dim val As String = spalten(i)
                        If val = String.Empty Then
                            Exit For
                        End If
                        Dim upMan As New InsertUpateManager(ds, "DI_GEMDAT.TableColNames")
                        ' Fields are cut by position. With segment lengths of 2, 4 and 2, the
                        ' table name is 4 characters from offset 3, the column name is 2
                        ' characters from offset 8, and the data type is everything from offset
                        ' 11. Each value has trailing spaces removed. The +1, +2 and +3 skip one
                        ' separator character after each field.
                        upMan.AddDataParameter("Tablename", val.Substring(header(0).Length + 1, header(1).Length).TrimEnd(" "))
                        upMan.AddDataParameter("Columnname", val.Substring(header(0).Length + header(1).Length + 2, header(2).Length).TrimEnd(" "))
                        Dim startDT As Integer = header(0).Length + header(1).Length + header(2).Length + 3
                        upMan.AddDataParameter("DataType", val.Substring(startDT, val.Length - startDT).TrimEnd(" "))
                        upMan.PerformInsert()
                End Select

            Next
            Dim files As String() = Directory.GetFiles(importPfad)
            Dim headerAnalyse As New AnalyseHeader
            For Each filename As String In files
                Dim detailfilename As String = Path.GetFileName(filename)
                If Not Excludefiles.Contains(detailfilename) Then
                    ' IncludedFiles.Count = 0 would let every file that is not excluded through.
                    ' With the list filled as above, only the seven named files are analysed.
                    If IncludedFiles.Contains(detailfilename) Or IncludedFiles.Count = 0 Then
                        headerAnalyse = New AnalyseHeader
                        ' ControlHeader analyses the file, and its result flags are counted below.
                        ' The analysis is stored under the file name without extension, so two
                        ' files that differ only by extension give the same key, and
                        ' Dictionary.Add then throws and ends the import.
                        headerAnalyse.ControlHeader(ds, filename)
                        AnalyseCol.Add(Path.GetFileNameWithoutExtension(filename), headerAnalyse)
                        LogInfo(headerAnalyse.Logging)
                        If headerAnalyse.FilePruefungBestanden Then
                            LogInfo("Prüfung OK")
                            pruefungBestanden += 1
                        ElseIf Not headerAnalyse.FilePruefungBestanden Then
                            LogInfo("Prüfung NICHT")
                            pruefungNichtBestanden += 1
                        End If
                        If headerAnalyse.LeereZeile Then
                            keinDaten += 1
                        End If
                    Else
                        LogInfo("File (" & detailfilename & ") wird nicht berücksichtigt(nicht in den IncludedFiles)")
                    End If
                Else
                    LogInfo("File (" & detailfilename & ") wird nicht berücksichtigt(ExludeFiles)")
                End If
            Next
            LogInfo("Überprüfung ok bei " & pruefungBestanden & " Files")
            LogInfo("Überprüfung NICHT ok bei " & pruefungNichtBestanden & " Files")
            LogInfo("Dateien in denen es keine Daten gibt " & keinDaten)

            ' Anlegen von Tabellen im Schema 
            Dim i2 As Integer = 0
            ' Each analysed file becomes a table in the DI_GEMDAT schema, but only if
            ' TableColNames has a description for its table name and the analysis passed.
            For Each table As AnalyseHeader In AnalyseCol.Values
                i2 += 1
                Dim sqlstr3 As String = "select * from DI_GEMDAT.tablecolnames where TableName='" & SqlText(table.Tabellenname) & "'"
                If ds.RunQuery(sqlstr3).Rows.Count > 0 Then
                    If table.FilePruefungBestanden Then
                        ' Tabelle löschen 
                        Dim sqlstr2 As String = "select object_id('DI_GEMDAT." & table.Tabellenname & "','table') as vorh"
                        If Not IsDBNull(ds.RunQuery(sqlstr2).Rows(0).Item("vorh")) Then
                            sqlstr = "drop table DI_GEMDAT." & table.Tabellenname
                            ds.ExcecuteNonQuery(sqlstr)
                            LogInfo("Tabelle bereits vorhanden. Tabelle wurden gelöscht (" & table.Tabellenname & "')")
                        End If


                        If IsDBNull(ds.RunQuery(sqlstr2).Rows(0).Item("vorh")) Then
                            Dim i1 As Integer = 1
                            Dim spaltenListe As New List(Of String)

                            sqlstr = "create table DI_GEMDAT." & table.Tabellenname & " (" & vbCrLf
                            ' Every column is created as nvarchar(max). When a name comes up a
                            ' second time in the key sequence, "_" and its 1-based position are
                            ' added to it, so A, B, A becomes A, B, A_3.
                            For Each spalte As String In table.SpalteLaenge.Keys
                                Dim datatype As String = " nvarchar(max)"

                                If spaltenListe.Contains(spalte) Then
                                    sqlstr = sqlstr & spalte & "_" & i1 & " " & datatype & ","
                                Else
                                    sqlstr = sqlstr & spalte & " " & datatype & ","
                                End If
                                If Not spaltenListe.Contains(spalte) Then
                                    spaltenListe.Add(spalte)
                                End If
                                i1 += 1
                            Next
                            sqlstr = sqlstr.TrimEnd(",") & ")"
                            ds.ExcecuteNonQuery(sqlstr)

                            ' Add Primary Key 
                            Dim addString As String = "alter table [DI_GEMDAT]." & table.Tabellenname & " add  [Autoid] [int] IDENTITY(1,1) NOT NULL"
                            ds.ExcecuteNonQuery(addString)

                            addString = "alter table [DI_GEMDAT]." & table.Tabellenname & " add primary key (Autoid) "
                            ds.ExcecuteNonQuery(addString)
                            LogInfo("Tabelle wurde angelegt " & table.Tabellenname)
                        End If


                        ' Füllen der Daten --> die Daten in die Tabelle einfügen
                        LogInfo("Beginn Daten schreiben in die Datenbank")
                        Dim counter1 As Integer = 1
                        ' counter1 counts the lines read by the outer loop, starting at 1, and
                        ' lines before StartRowImportAT are skipped.
                        Using objReaderZeilen As New StreamReader(table.FilenameMitPfad, System.Text.Encoding.Default)

                            Dim zeileneinfügen As Integer = 0
                            Do While objReaderZeilen.EndOfStream = False
                                Dim val As String = objReaderZeilen.ReadLine

                                If counter1 >= table.StartRowImportAT Then
                                    Dim spaltenBegin As Integer = 6
                                    Dim sqlinsert As String = "insert into   DI_GEMDAT." & table.Tabellenname & "(" & vbCrLf
                                    Dim sqlspalten As String = ""
                                    Dim sqlvalues As String = ""

                                    ' Lines at these six fixed counter values are skipped without
                                    ' an insert.
                                    If counter1 <> 50001 AndAlso counter1 <> 50002 AndAlso counter1 <> 50003 AndAlso counter1 <> 100001 AndAlso counter1 <> 100002 AndAlso counter1 <> 100003 Then

                                        If val <> String.Empty Then
                                            ' Only lines that contain the marker text are treated
                                            ' as records. A marker line that also contains "Zeilen
                                            ' ausge" ends the reading of this file.
                                            If val.Contains("$~A~$") Then
                                                If val.Contains("Zeilen ausge") Then
                                                    Exit Do
                                                End If
                                                Dim i4 As Integer = 1
                                                For Each spalte As String In table.SpalteLaenge.Keys
                                                    If val <> String.Empty Then
                                                        sqlspalten += spalte.TrimStart(" ").TrimEnd(" ") & ","
                                                        ' Fields are fixed-width. The first starts at offset
                                                        ' 6, and each is SpalteLaenge(column) characters
                                                        ' long followed by one separator. With widths 3 and
                                                        ' 5, the fields are read at offsets 6 to 8 and 10 to
                                                        ' 14, and the next one starts at 16. Single quotes
                                                        ' become "_" so the value fits in the SQL literal,
                                                        ' and spaces are trimmed from both ends.
                                                        sqlvalues += "'" & val.Substring(spaltenBegin, table.SpalteLaenge(spalte)).Replace("'", "_").TrimStart(" ").TrimEnd(" ") & "',"
                                                        spaltenBegin = spaltenBegin + table.SpalteLaenge(spalte) + 1
                                                        ' A record can span several physical lines. When the
                                                        ' analysis found two or three header lines, the next
                                                        ' line is read and the offset restarts at 0, first
                                                        ' after AnzahlDerSpaltenErsteZeile fields and again
                                                        ' after AnzahlDerSpaltenZweiteZeile fields.
                                                        If i4 = table.AnzahlDerSpaltenErsteZeile Then
                                                            If table.DoppelteUeberschriften Then
                                                                spaltenBegin = 0
                                                                val = objReaderZeilen.ReadLine
                                                            End If
                                                        End If
                                                        If i4 = table.AnzahlDerSpaltenZweiteZeile Then
                                                            If table.DreifacheUeberschriften Then
                                                                spaltenBegin = 0
                                                                val = objReaderZeilen.ReadLine
                                                            End If
                                                        End If
                                                        i4 += 1
                                                    End If

                                                Next
                                                sqlinsert = sqlinsert & sqlspalten.TrimEnd(",") & ") values (" & sqlvalues.TrimEnd(",") & ")"
                                                ds.RunQueryTimeOut(sqlinsert, 200)
                                                zeileneinfügen += 1
                                                ' For records spread over several lines, one more
                                                ' line is read after the insert and not used, and
                                                ' counter1 is advanced for it. Lines read inside the
                                                ' field loop do not advance counter1.
                                                If table.DoppelteUeberschriften Then
                                                    val = objReaderZeilen.ReadLine
                                                    counter1 = counter1 + 1
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                counter1 = counter1 + 1
                            Loop
                            LogInfo(zeileneinfügen & " Zeilen in die Tabelle " & table.Tabellenname & " importiert")
                        End Using

                    Else
                        LogInfo("File hat bei der Analyse die Prüfung nicht bestanden " & table.FilenameMitPfad)
                    End If

                Else
                    LogInfo("zu der Tabelle " & table.Tabellenname & " gibt es keine Information im TableColNames")
                End If

            Next
            ' The clean-up runs only after all tables are loaded. If it fails, it logs its own
            ' error, and the import still writes its closing entries.
            EntfernungSensibleDaten(ds)


            Dim stopimport As Date = Now
            ' The duration is logged in whole seconds between the start and the end of the run.
            Dim time As Long = DateDiff(DateInterval.Second, startimport, stopimport)
            LogInfo("Import fertig")
            LogInfo("Dauer:" & time)
        Catch ex As Exception
            ' Errors go only into m_Log as a message. The exception object is not passed on.
            LogError("Fehler beim Import der Tabellen" & vbCrLf & ex.Message, Nothing)
        End Try

    End Sub
    Public Shared Sub EntfernungSensibleDaten(ds As TORTERIODataSource)
        Try
            LogInfo("Beginn Entfernung der sensiblen Daten")
            ' Sets the six listed DN columns to empty strings. There is no WHERE clause, so every
            ' row of the table is affected.
            Dim updateStr As String = "update [DI_GEMDAT].[DN] set dn_strasse='',dn_tel='',dn_bn_blz='',dn_kto='',dn_svnr='',dn_gem_plz=''"
            ds.ExcecuteNonQuery(updateStr)

            LogInfo("Ende Entfernung der sensiblen Daten")

        Catch ex As Exception
            LogError("Fehler beim Entfernen der sensiblen Daten" & vbCrLf & ex.Message, Nothing)
        End Try
    End Sub


    Public Shared Sub LogInfo(s As String)
        ' Each entry is a timestamp in yyyy.MM.dd HH:mm:ss form, followed by the level INFO and
        ' the text, and ends with a line break.
        m_Log = m_Log & Now.ToString("yyyy.MM.dd HH:mm:ss") & ", INFO: " & s & vbCrLf

    End Sub

    Public Shared Sub LogError(s As String, Optional ex As Exception = Nothing)
        ' Uses the same form as LogInfo with the level ERROR. When an exception is given, its full
        ' ToString text follows the line break.
        m_Log = m_Log & Now.ToString("yyyy.MM.dd HH:mm:ss") & ", ERROR: " & s & vbCrLf & If(ex Is Nothing, "", ex.ToString)

    End Sub

#End Region

    ' Wert für ein SQL-Textliteral aufbereiten (einfache Hochkommas verdoppeln)
    Private Shared Function SqlText(value As Object) As String
        ' Nothing and DBNull become an empty string, so an empty cell produces '' in the SQL.
        ' Doubling single quotes keeps a value such as it's inside its literal as 'it''s'.
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function
End Class
