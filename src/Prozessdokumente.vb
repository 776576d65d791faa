' Fills the contract tables around T_PM_DOC from Excel workbooks, staging tables and an external
' query, with one shared routine per source. Several routines first delete what an earlier run
' wrote. The contract imports then insert a T_PM_DOC header per source row, read back the newest
' AutoID and key the detail rows by it. Each routine collects a text log, shows it in a message
' window and ends with a "durch" box. ShowError reports failures everywhere except
' DRARALIO_Schlagwoerter. Three routines use a transaction, and ProzessdokumetenImportAkonto,
' VELDATEC_UpdateIndexJahrMonat and DRARALIO_Schlagwoerter read contracts that the imports wrote.
Imports System.IO
Imports System.Data.Common
Imports OfficeOpenXml
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.BLL.Documents
Imports TORTERIO.PlugInLib

''' <summary>
''' Holds only shared routines and no fields, so nothing carries over between calls; each routine
''' works on the data source passed to it.
''' </summary>
Public Class Prozessdokumente

    ''' <summary>
    ''' Turns a value into text that can sit between single quotes in the SQL the routines build.
    ''' Nothing and DBNull become an empty string; anything else goes through CStr and each
    ''' apostrophe is doubled, so Haus 'A' becomes Haus ''A''. Lookups therefore match a NULL source
    ''' value against '' rather than with IS NULL.
    ''' </summary>
    Private Shared Function SqlText(value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then
            Return ""
        End If
        Return CStr(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds t_pm_doc_zuw from t_doc_ext. The table is emptied, then each document in category
    ''' 1350 or 1360 whose rkv_id starts with 000977 gets one row with its docid, categoryid, wid
    ''' and the contract number cut from its key. No transaction is used, so an exception after the
    ''' delete leaves only the rows inserted so far.
    ''' </summary>
    Public Shared Sub ProzessdokumetenDocZuweisung(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try
            Dim sql As String

            sql = "delete from t_pm_doc_zuw"
            ds.RunQuery(sql)

            ' The six-character prefix test selects the same keys that
            ' ProzessdokumetenFiktiveLiegenschaftToFixedpath renames to the PMDoc- prefix, so
            ' documents it has renamed no longer appear here.
            sql = "select * from t_doc_ext where (CategoryID=1350 or CategoryID=1360) and left(rkv_id,6)='000977'"
            Dim dt As DataTable
            dt = ds.RunQuery(sql)
            For Each row As DataRow In dt.Rows
                ' One manager per row; the named parameters become the column values of a single
                ' T_PM_DOC_ZUW insert.
                Dim im As New TORTERIO.BLL.InsertUpateManager(ds, "T_PM_DOC_ZUW")
                Dim arr() As String

                ' The key is split at each hyphen and the second piece is the contract number:
                ' 000977-42 gives {000977, 42} and vertragsid 42, and 000977-42-7 also gives 42. A
                ' key without a hyphen has no second piece, so arr(1) throws and the catch ends
                ' the run.
                arr = row("rkv_id").ToString().Split("-"c)

                im.AddDataParameter("vertragsid", arr(1))

                im.AddDataParameter("docid", row("docid"))
                im.AddDataParameter("categoryid", row("categoryid"))
                im.AddDataParameter("wid", row("wid"))

                im.PerformInsert()
            Next

            ' Reached only when every row was inserted; the catch skips it.
            MsgBox("durch")
        Catch ex As Exception
            ' Shows the message with the exception; rows written before the failure stay, since
            ' nothing is rolled back.
            LogHandler.ShowError(GetType(Prozessdokumente), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces all contract data with the rows of one workbook sheet. Four tables are emptied and
    ''' the sheet is copied into an array. Each data row then becomes a T_PM_DOC header plus one
    ''' t_pm_doc_miete, one t_pm_vertrag and one price-history row, all keyed by the header's
    ''' AutoID. Column numbers below are sheet columns.
    ''' </summary>
    Public Shared Sub ProzessdokumetenImportVertraege(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try

            Dim ResultLog As String = ""
            Dim sql As String = ""


            ' Appending to the empty string is the same as assigning. The four deletes empty the
            ' header table and its three detail tables completely, not only rows from an earlier
            ' import, and they run outside any transaction.
            sql &= "delete from t_pm_doc"
            ds.ExcecuteNonQuery(sql)

            sql = "delete from t_pm_doc_miete"
            ds.ExcecuteNonQuery(sql)

            sql = "delete from t_pm_vertrag"
            ds.ExcecuteNonQuery(sql)

            sql = "delete from T_PM_VERTRAG_PREISHISTORIE"
            ds.ExcecuteNonQuery(sql)

            ResultLog &= "Verträge gelöscht" & vbNewLine
            Dim pfad As String = "C:\temp\Vertragsdaten.xlsx"
            Dim xlApp As Object
            ' Excel is started through late-bound COM, so the machine needs Excel and every member
            ' call on xlApp is resolved at run time; Visible shows the application while it works.
            xlApp = CreateObject("Excel.Application")
            xlApp.Visible = True
            ' Opens the workbook at the fixed path and picks the sheet by name; a missing file or
            ' sheet throws into the catch after the deletes have already run.
            Dim exceldata = xlApp.Workbooks.Open(pfad).Worksheets("ÜbernahmeTabelle")

            Dim CurrentRow As Integer = 0

            Dim xl As Array
            ' UsedRange.Value copies all cell values into a two-dimensional array indexed from 1,
            ' so xl(Row, Col) equals sheet row and column only while the used range starts at A1.
            ' Empty cells come back as Nothing.
            xl = exceldata.UsedRange.Value

            ' The array is a copy of the values, so Excel can be quit before the rows are
            ' processed.
            xlApp.Quit()


            ResultLog &= "Beginn Import" & vbNewLine

            ' Row 1 is the header; GetUpperBound(0) is the last used row.
            For Row = 2 To xl.GetUpperBound(0)
                Dim imdoc As New TORTERIO.BLL.InsertUpateManager(ds, "T_PM_DOC")

                Dim LiegID As String = ""

                ' Column 1 is the property number (lfnr). When no property matches, LiegID stays
                ' empty and the header is stored with an empty RKVID; with several matches the
                ' first row wins.
                sql = "Select liegid from t_liegenschaft where lfnr='" & SqlText(xl(Row, 1)) & "'"
                Dim dt As DataTable
                dt = ds.RunQuery(sql)
                If dt.Rows.Count > 0 Then
                    LiegID = dt.Rows(0)("liegid")
                End If

                ' Remarks join columns 38, 50, 51 and 52, each non-empty value followed by a line
                ' break: 'a' in 38 and 'b' in 51 give 'a', newline, 'b', newline. An empty cell is
                ' Nothing, which compares equal to String.Empty and is left out.
                Dim bemerkung As String = ""
                If xl(Row, 38) <> String.Empty Then
                    bemerkung &= xl(Row, 38) & vbNewLine
                End If
                If xl(Row, 50) <> String.Empty Then
                    bemerkung &= xl(Row, 50) & vbNewLine
                End If
                If xl(Row, 51) <> String.Empty Then
                    bemerkung &= xl(Row, 51) & vbNewLine
                End If
                If xl(Row, 52) <> String.Empty Then
                    bemerkung &= xl(Row, 52) & vbNewLine
                End If
                imdoc.AddDataParameter("typ", xl(Row, 10))
                imdoc.AddDataParameter("Status", "G")
                ' The title is columns 2 and 3 joined by ' - '; an empty cell contributes an empty
                ' string.
                imdoc.AddDataParameter("Bezeichnung", xl(Row, 2) & " - " & xl(Row, 3))
                imdoc.AddDataParameter("LaufzeitVon", xl(Row, 20))
                imdoc.AddDataParameter("LaufzeitBis", xl(Row, 21))
                imdoc.AddDataParameter("RKVID", LiegID)
                imdoc.AddDataParameter("Bemerkung", bemerkung)
                imdoc.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                imdoc.AddDataParameter("crdat", Now)
                imdoc.PerformInsert()
                ' The new header's id is taken as the largest autoid in t_pm_doc, which holds only
                ' while no other session inserts between PerformInsert and this read. Every detail
                ' row below needs this value, so the header insert must come first.
                Dim maxvertrag As Integer = TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_pm_doc", "autoid")

                imdoc = New TORTERIO.BLL.InsertUpateManager(ds, "t_pm_doc_miete")
                imdoc.AddDataParameter("vertragsid", maxvertrag)
                imdoc.AddDataParameter("aks", xl(Row, 1))
                imdoc.AddDataParameter("gs", xl(Row, 2))
                imdoc.AddDataParameter("MietflaecheMV", xl(Row, 17))
                imdoc.AddDataParameter("KuendigungsfristFuer", xl(Row, 24))
                ' Column 27 holds either a date or a text. IsDate sends a date to DatumKuevVM and
                ' anything else, such as '5 Jahre' or an empty cell, to KuendigungsverzichtVM, so
                ' only one of the two columns is filled.
                If IsDate(xl(Row, 27)) Then
                    imdoc.AddDataParameter("DatumKuevVM", xl(Row, 27))
                Else
                    imdoc.AddDataParameter("KuendigungsverzichtVM", xl(Row, 27))
                End If

                imdoc.AddDataParameter("Betriebskosten", xl(Row, 33))
                ' The currency is fixed for every imported rent.
                imdoc.AddDataParameter("Waehrung", "€ (Euro)")
                imdoc.AddDataParameter("UST", xl(Row, 34))
                imdoc.AddDataParameter("Parkplaetze", xl(Row, 35))
                imdoc.AddDataParameter("zusaetzlicheM2", xl(Row, 36))
                imdoc.AddDataParameter("Kaution", xl(Row, 39))
                imdoc.AddDataParameter("Bauskostenzuschuss", xl(Row, 40))
                imdoc.AddDataParameter("Kuendigungsfrist", xl(Row, 22))
                imdoc.AddDataParameter("Kuendigungsfristzum", xl(Row, 23))



                ' Column 30 is split the same way between DatumKuevM and KuendigungsverzichtM.
                If IsDate(xl(Row, 30)) Then
                    imdoc.AddDataParameter("DatumKuevM", xl(Row, 30))
                Else
                    imdoc.AddDataParameter("KuendigungsverzichtM", xl(Row, 30))
                End If
                imdoc.AddDataParameter("Bestandsrecht", xl(Row, 37))
                imdoc.PerformInsert()
                ' t_pm_vertrag receives only the contract id and the net value from column 31.
                imdoc = New TORTERIO.BLL.InsertUpateManager(ds, "t_pm_vertrag")
                imdoc.AddDataParameter("vertragsid", maxvertrag)
                imdoc.AddDataParameter("AuftragswertNetto", xl(Row, 31))
                imdoc.PerformInsert()


                ' Each contract starts with one price entry: the price from column 46, valid from
                ' the moment of the import.
                imdoc = New TORTERIO.BLL.InsertUpateManager(ds, "T_PM_VERTRAG_PREISHISTORIE")
                imdoc.AddDataParameter("vertragrefid", maxvertrag)
                imdoc.AddDataParameter("preis", xl(Row, 46))
                imdoc.AddDataParameter("preisVon", Now)
                imdoc.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                imdoc.AddDataParameter("crdat", Now)
                imdoc.PerformInsert()

                ' Every data row is counted, since no row is skipped.
                CurrentRow += 1
            Next

            ResultLog &= vbNewLine & CurrentRow & " Verträge hinzugefügt" & vbNewLine

            ' ResultLog already holds the start and count lines here, so the window is always
            ' shown.
            If ResultLog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(ResultLog, 800, 600, "Information Import Verträge")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Prozessdokumente), "Fehler beim Import der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the files of documents keyed under the 000977 prefix into a configured folder, one
    ''' subfolder per contract number, and repoints their records. After a copy, t_doc_ext.rkv_id
    ''' and ixdoc.rkvid switch from the 000977- to the PMDoc- prefix and ixdoc's path and tooltip
    ''' name the copy, so a second run no longer selects those documents.
    ''' </summary>
    Public Shared Sub ProzessdokumetenFiktiveLiegenschaftToFixedpath(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try

            Dim ResultLog As String = ""
            Dim sql As String = ""

            ResultLog &= "Beginn Import" & vbNewLine

            sql &= "select *" & vbNewLine
            sql &= "from ixdoc ix" & vbNewLine
            sql &= "left join t_doc_ext ext on ix.id = ext.DocID" & vbNewLine
            ' The WHERE clause filters on ext columns, which drops ixdoc rows without a t_doc_ext
            ' match, so the left join acts like an inner join. Category 1360 is taken only with
            ' wid 11 and category 1350 only with wid 10.
            sql &= "where (ext.CategoryID=1360 and wid=11 and rkv_id like '000977%')" & vbNewLine
            sql &= "or (ext.CategoryID=1350 and wid=10 and rkv_id like '000977%')" & vbNewLine

            Dim dt As DataTable
            dt = ds.RunQuery(sql)

            For Each dr As DataRow In dt.Rows
                ' The stored file is the ixdoc path plus label and extension; Path.Combine inserts
                ' the separator.
                Dim tmppath As String = Path.Combine(dr("path"), dr("label") & "." & dr("ext"))

                Dim arr() As String
                ' The second hyphen-separated piece of the key is the contract number, as in
                ' ProzessdokumetenDocZuweisung.
                arr = dr("rkv_id").ToString().Split("-"c)

                ' The base folder is read from configuration for every row; the empty default
                ' means it is not set.
                Dim TargetPath As String = TORTERIO.PropertyService.Get(Of String)("RKVView.ProzessDokumente.PfadAllgemeineVertraege", "")
                If TargetPath <> String.Empty Then
                    ' With base folder B and key 000977-15 the target is
                    ' B\VergabeDokumente_15\label.ext; CreateDirectory makes the subfolder on
                    ' first use.
                    TargetPath = Path.Combine(TargetPath, "VergabeDokumente_" & arr(1))
                    Dim TargetPathFilename As String = Path.Combine(TargetPath, dr("label") & "." & dr("ext"))
                    If Not IO.Directory.Exists(TargetPath) Then
                        IO.Directory.CreateDirectory(TargetPath)
                    End If

                    ' A missing source file is logged and its keys stay unchanged, so the row is
                    ' selected again on the next run.
                    If File.Exists(tmppath) Then
                        ' When the target file already exists the row is passed over without a log
                        ' line and without touching the database, so an existing copy is never
                        ' overwritten.
                        If Not File.Exists(TargetPathFilename) Then

                            File.Copy(tmppath, TargetPathFilename)
                            ResultLog &= "File kopiert Docid:" & dr("docid") & " Zielpfad: " & TargetPathFilename & vbNewLine

                            Dim sqlup As String
                            ' Only the '000977-' text inside the key is replaced, so 000977-15
                            ' becomes PMDoc-15, the key form that DRARALIO_ImportDokumente writes
                            ' and DRARALIO_Schlagwoerter parses.
                            sqlup = "update t_doc_ext set rkv_id=replace(rkv_id,'000977-','PMDoc-') " & vbNewLine
                            sqlup &= "where docid=" & dr("docid") & vbNewLine

                            ds.ExcecuteNonQuery(sqlup)

                            ' ixdoc keeps its own copy of the key, so it is renamed the same way,
                            ' and tooltip and path are set to the new location, both quoted
                            ' through SqlText.
                            sqlup = "update ixdoc set  rkvid=replace(rkvid,'000977-','PMDoc-') " & vbNewLine
                            sqlup &= ",tooltip='" & SqlText(TargetPathFilename) & "'" & vbNewLine
                            sqlup &= ",path='" & SqlText(TargetPath) & "'" & vbNewLine
                            sqlup &= "where id=" & dr("docid") & vbNewLine

                            ds.ExcecuteNonQuery(sqlup)

                            ResultLog &= "Dokumente in der Datenbank upgedatet docid:" & dr("docid") & vbNewLine

                        End If
                    Else
                        ResultLog &= "Dokument nicht vorhanden Docid:" & dr("docid") & " Pfad: " & tmppath & vbNewLine
                    End If
                Else
                    ' Without a configured folder nothing is copied. Each selected row puts a
                    ' sample configuration entry on the clipboard and shows a message, so an
                    ' unconfigured run prompts once per document.
                    Clipboard.SetText(" <RKVView.ProzessDokumente.PfadAllgemeineVertraege value=""D:\Temp\PM_PfadVertrag"" />")
                    MsgBox("Kein Pfad für die Dokumente im config File eingestellt")
                End If
            Next

            If ResultLog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(ResultLog, 800, 600, "Information Import Verträge")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Prozessdokumente), "Fehler bei der Übernahme " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies operating-cost advances from _akonto into t_pm_doc_miete for every contract. A
    ''' contract reaches its property through the first six characters of its RKVID, and the
    ''' property's LFNR, read as aks, is the key into _akonto.
    ''' </summary>
    Public Shared Sub ProzessdokumetenImportAkonto(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try

            Dim ResultLog As String = ""
            Dim sql As String = ""

            sql &= "select doc.autoid as VertragsID,doc.Bezeichnung,doc.RKVID,doc.Bezeichnung,miet.BKAkonto,miet.VertragsID as MieteVertragsID,lieg.LIEGID,lieg.LFNR as aks,miet.autoid as autoidMiete" & vbNewLine
            sql &= "from T_PM_DOC doc" & vbNewLine
            ' The left joins keep contracts without a rent row or without a property.
            ' MieteVertragsID is then NULL, which decides insert versus update below, and aks is
            ' NULL as well.
            sql &= "left join T_PM_DOC_MIETE miet on miet.VertragsID = doc.AutoID" & vbNewLine
            ' left(doc.RKVID,6) cuts the property id from a key such as 000123-001, giving 000123.
            sql &= "left join T_LIEGENSCHAFT lieg on lieg.LIEGID = left(doc.RKVID,6)" & vbNewLine

            Dim dt As DataTable
            dt = ds.RunQuery(sql)
            ResultLog &= "Anzahl der verträge:" & dt.Rows.Count & vbNewLine

            For Each row As DataRow In dt.Rows
                Dim akonto As String
                akonto = "select * from _akonto" & vbNewLine
                ' A NULL aks becomes '' through SqlText, so contracts without a property look for
                ' _akonto rows with an empty aks.
                akonto &= "where aks  = '" & SqlText(row("aks")) & "'"

                Dim dtakonto As DataTable
                dtakonto = ds.RunQuery(akonto)
                ' Contracts without an advance are only logged; their rent rows are left as they
                ' are.
                If dtakonto.Rows.Count = 0 Then
                    ResultLog &= "zu der AKS:" & row("aks") & " gibt es keinen eintrag in der akonto Tabelle" & vbNewLine
                Else
                    Dim imdoc As New TORTERIO.BLL.InsertUpateManager(ds, "t_pm_doc_miete")
                    ' Only the first matching advance is used when _akonto lists a property more
                    ' than once.
                    imdoc.AddDataParameter("bkakonto", dtakonto.Rows(0)("akonto"))
                    ResultLog &= "akonto " & dtakonto.Rows(0)("akonto") & vbNewLine


                    ' With no rent row (NULL from the left join) a new one is inserted for the
                    ' contract; otherwise the existing row is updated by its own autoid. A
                    ' contract with several rent rows appears once per row in the query, and each
                    ' of them is updated.
                    If IsDBNull(row("mietevertragsid")) Then
                        imdoc.AddDataParameter("vertragsid", row("vertragsid"))

                        imdoc.PerformInsert()
                        ResultLog &= "Insert - Vertragsid:" & row("vertragsid") & " Bezeichnung:" & row("bezeichnung") & vbNewLine
                    Else
                        imdoc.AddWhereParameter("autoid", row("autoidMiete"))

                        imdoc.PerformUpdate()
                        ResultLog &= "Update - Vertragsid:" & row("vertragsid") & " Bezeichnung:" & row("bezeichnung") & vbNewLine
                    End If
                End If

            Next

            If ResultLog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(ResultLog, 800, 600, "Information Update akonto")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Prozessdokumente), "Fehler beim Update der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds contracts from a workbook without deleting anything first, so each run adds a new set
    ''' of rows. Each row whose property exists becomes a T_PM_DOC header plus one t_pm_vertrag and
    ''' one T_PM_DOC_ZUSATZ row keyed by the header id; rows without a property are only logged.
    ''' </summary>
    Public Shared Sub ImportVertragsmangementVELDATEC(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try
            Dim ResultLog As String = ""
            Dim sql As String = ""

            Dim pfad As String = "C:\temp\Vertraege_VELDATEC.xlsx"
            Dim xlApp As Object
            xlApp = CreateObject("Excel.Application")
            xlApp.Visible = True
            ' Opened through late-bound COM as in ProzessdokumetenImportVertraege; the array copy
            ' outlives the Quit below.
            Dim exceldata = xlApp.Workbooks.Open(pfad).Worksheets("Tabelle1")

            Dim CurrentRow As Integer = 0

            Dim xl As Array
            xl = exceldata.UsedRange.Value

            xlApp.Quit()


            ResultLog &= "Beginn Import" & vbNewLine

            ' Data starts in row 3; rows 1 and 2 are headers.
            For Row = 3 To xl.GetUpperBound(0)
                Dim imdoc As New TORTERIO.BLL.InsertUpateManager(ds, "T_PM_DOC")

                ' The property id is '3' followed by column 4: a cell holding 12345 gives 312345,
                ' and an empty cell gives just '3'.
                Dim LiegID As String = "3" & xl(Row, 4)

                sql = "Select liegid from t_liegenschaft where liegid='" & SqlText(LiegID) & "'"
                Dim dt As DataTable
                dt = ds.RunQuery(sql)
                If dt.Rows.Count > 0 Then
                    ' Only rows whose property id exists create anything, and CurrentRow counts
                    ' just these.
                    imdoc.AddDataParameter("typ", xl(Row, 2))
                    imdoc.AddDataParameter("Status", "G")
                    imdoc.AddDataParameter("Bezeichnung", xl(Row, 12) & " - " & xl(Row, 13))
                    imdoc.AddDataParameter("LaufzeitVon", xl(Row, 19))
                    imdoc.AddDataParameter("LaufzeitBis", xl(Row, 21))
                    imdoc.AddDataParameter("RKVID", LiegID)
                    imdoc.AddDataParameter("Bemerkung", xl(Row, 32))
                    imdoc.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                    imdoc.AddDataParameter("crdat", Now)
                    imdoc.PerformInsert()
                    ' Same newest-autoid read as in ProzessdokumetenImportVertraege; both detail
                    ' rows use it.
                    Dim maxvertrag As Integer = TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_pm_doc", "autoid")


                    imdoc = New TORTERIO.BLL.InsertUpateManager(ds, "t_pm_vertrag")
                    imdoc.AddDataParameter("vertragsid", maxvertrag)
                    imdoc.AddDataParameter("Verfahrensart", xl(Row, 17))
                    imdoc.AddDataParameter("AuftragswertNetto", xl(Row, 22))
                    imdoc.AddDataParameter("wiederkehrendeZahlung", xl(Row, 23))
                    imdoc.AddDataParameter("az", xl(Row, 29))
                    imdoc.AddDataParameter("Leistungsempfaenger", xl(Row, 31))

                    imdoc.PerformInsert()
                    imdoc = New TORTERIO.BLL.InsertUpateManager(ds, "T_PM_DOC_ZUSATZ")
                    imdoc.AddDataParameter("vertragsid", maxvertrag)
                    imdoc.AddDataParameter("Anschrift", xl(Row, 14))
                    imdoc.AddDataParameter("Ort", xl(Row, 16))
                    imdoc.AddDataParameter("PLZ", xl(Row, 15))
                    imdoc.AddDataParameter("Unterzeichnung", xl(Row, 18))
                    ' Kuendigungsverzicht is written as text and only when column 20 is not empty;
                    ' otherwise it is left out of the insert.
                    If Not IsNothing(xl(Row, 20)) Then
                        imdoc.AddDataParameter("Kuendigungsverzicht", xl(Row, 20).ToString)
                    End If

                    imdoc.AddDataParameter("Index", xl(Row, 24))
                    If Not IsNothing(xl(Row, 25)) Then
                        ' Column 25 is multiplied by 100 and given a percent sign, so a cell
                        ' holding 0.02 is stored as 2%. The number-to-text step follows the
                        ' current culture's formatting.
                        imdoc.AddDataParameter("Steigerung", xl(Row, 25) * 100 & "%")
                    End If
                    imdoc.AddDataParameter("SchwellenwertPlus", xl(Row, 26))
                    imdoc.AddDataParameter("SchwellenwertMinus", xl(Row, 27))
                    imdoc.AddDataParameter("Indexueberpruefung", xl(Row, 28))
                    imdoc.AddDataParameter("Faszikelnummer", xl(Row, 30))


                    imdoc.PerformInsert()

                    CurrentRow += 1
                Else
                    ' The unknown property id is logged and the row adds nothing.
                    ResultLog &= "Keine Liegenschaft vorhanden(" & LiegID & ")" & vbNewLine
                End If
            Next

            ResultLog &= vbNewLine & CurrentRow & " Verträge hinzugefügt" & vbNewLine

            If ResultLog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(ResultLog, 800, 600, "Information Import Verträge")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Prozessdokumente), "Fehler beim Import der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' For each contract with an increase rate and an upper threshold, finds the index month at
    ''' which the threshold was set. The base value is computed back from the threshold and looked
    ''' up in T_PM_DOC_INDEX_VALUES for the contract's base year. The year and month of the newest
    ''' matching entry are then written to T_PM_DOC_ZUSATZ.
    ''' </summary>
    Public Shared Sub VELDATEC_UpdateIndexJahrMonat(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try

            Dim ResultLog As String = ""
            Dim sql As String = ""

            sql &= "select doc.* ,zus.*" & vbNewLine
            sql &= "from t_pm_doc doc" & vbNewLine
            ' The left join keeps contracts without extra data; their zus columns are NULL and the
            ' test below skips them.
            sql &= "left join T_PM_DOC_ZUSATZ zus on doc.AutoID = zus.VertragsID" & vbNewLine

            Dim dt As DataTable
            dt = ds.RunQuery(sql)
            For Each row As DataRow In dt.Rows
                ' AndAlso stops at the first failing check, so the empty-string comparison never
                ' sees DBNull. The rate only has to be non-NULL, while the threshold must also be
                ' non-empty.
                If Not IsDBNull(row("steigerung")) AndAlso Not IsDBNull(row("SchwellenwertPlus")) AndAlso row("SchwellenwertPlus") <> String.Empty Then
                    Dim wertvonbasis As Double = 0
                    ' base = SchwellenwertPlus / (100 + Steigerung) * 100. For example, 107.1 /
                    ' (100 + 2) * 100 = 105.0. Both fields are text; dots become commas before the
                    ' numeric conversion, so parsing relies on a culture that uses a decimal
                    ' comma. The contract import stores Steigerung with a trailing "%".
                    wertvonbasis = row("SchwellenwertPlus").replace(".", ",") / (100 + row("steigerung").replace(".", ",").TrimEnd("%"c)) * 100

                    '' (SchwellenwertPlus/(100+Steigerung))*100
                    sql = "select * from T_PM_DOC_INDEX_VALUES" & vbNewLine
                    ' FormatNumber rounds to one decimal in the current culture, which writes a
                    ' comma, and the comma becomes a point for the SQL literal: 104.96 gives
                    ' '105,0' and then 105.0, so the base must equal a stored index value after
                    ' rounding.
                    sql &= "where index_basisjahr ='" & SqlText(row("index")) & "' and index_value=" & FormatNumber(wertvonbasis, 1).Replace(",", ".") & vbNewLine
                    ' Several index months can carry the same value; newest year and month come
                    ' first, so row 0 is the latest.
                    sql &= "order by index_jahr desc,index_monat desc"
                    Dim dtindex As DataTable
                    dtindex = ds.RunQuery(sql)
                    If dtindex.Rows.Count > 0 Then
                        Dim sqlCmd As String = "update t_pm_doc_zusatz set Anpassungsjahr='" & SqlText(dtindex.Rows(0)("Index_jahr")) & "', AnpassungsMonat='" & SqlText(dtindex.Rows(0)("Index_Monat")) & "'" & vbNewLine
                        ' autoid is read from the joined row; doc.* is listed first, so the name
                        ' resolves to the contract id.
                        sqlCmd &= "where vertragsid=" & row("autoid")
                        ds.ExcecuteNonQuery(sqlCmd)
                    Else
                        ' Contracts whose computed base has no index entry are only logged, by
                        ' title and RKVID.
                        ResultLog &= "kein Indexwert gefunden " & row("bezeichnung") & " " & row("rkvid") & vbNewLine
                    End If

                End If
            Next

            If ResultLog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(ResultLog, 800, 600, "Information Import Verträge")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Prozessdokumente), "Fehler beim Update der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the insurance register with a workbook sheet. All account entries, insurance rows
    ''' and categories are deleted, along with contracts of type Versicherungsevidenz. Every data
    ''' row then becomes a contract header linked to a company, up to four amount entries, one
    ''' insurance row and one row per listed category.
    ''' </summary>
    Public Shared Sub ImportVertragsmangementVELDATECVersicherungsevidenz(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try
            Dim ResultLog As String = ""

            '' delete 
            Dim sql As String = "delete from T_FM_KONTO"
            ' T_FM_KONTO is emptied completely, not only the entries that belong to insurance
            ' contracts.
            ds.ExcecuteNonQuery(sql)

            sql = "delete from T_PM_DOC_VERSICHERUNG"
            ds.ExcecuteNonQuery(sql)

            sql = "delete from T_PM_DOC_VERSICHERUNG_kategorie"
            ds.ExcecuteNonQuery(sql)

            ' The t_pm_vertrag delete selects its ids through t_pm_doc, so it must run before the
            ' headers are deleted; the other order would leave those detail rows behind.
            sql = "delete from T_PM_vertrag where VertragsID in (select autoid from t_pm_doc where typ='Versicherungsevidenz')"
            ds.ExcecuteNonQuery(sql)

            sql = "delete from T_PM_DOC where typ='Versicherungsevidenz'"
            ds.ExcecuteNonQuery(sql)
            ResultLog &= "Verträge gelöscht" & vbNewLine

            Dim pfad As String = "C:\temp\Polizzenerhebung_VE_alle_Abt.xlsx"
            Dim xlApp As Object
            xlApp = CreateObject("Excel.Application")
            xlApp.Visible = True
            Dim exceldata = xlApp.Workbooks.Open(pfad).Worksheets("Erhebung 2017")

            Dim CurrentRow As Integer = 0

            Dim xl As Array
            xl = exceldata.UsedRange.Value

            xlApp.Quit()

            ResultLog &= "Beginn Import" & vbNewLine

            ' Row 1 is the header; every later row is imported and none is skipped.
            For Row = 2 To xl.GetUpperBound(0)
                Dim imdoc As New TORTERIO.BLL.InsertUpateManager(ds, "T_PM_DOC")
                Dim firmenID As Integer = 0
                ' Column 1 is the insurer's company name. An existing company supplies the first
                ' matching autoid; otherwise one is inserted and its id is read back as the newest
                ' autoid, so later rows with the same name find it. An empty cell skips the lookup
                ' and inserts a company without a name.
                Dim firma As String = xl(Row, 1)
                If firma IsNot Nothing AndAlso FMFirmen.xxFirmaVorhanden__nicht_benutzen__fuer_imports(ds, firma) Then
                    sql = "select * from t_firmenverwaltung where firma='" & SqlText(firma) & "'"
                    Dim dtFirma As DataTable
                    dtFirma = ds.RunQuery(sql)
                    firmenID = dtFirma.Rows(0)("autoid")
                Else
                    Dim imFir As New TORTERIO.BLL.InsertUpateManager(ds, "t_firmenverwaltung")
                    imFir.AddDataParameter("firma", firma)

                    imFir.AddDataParameter("chuid", PlugInManager.Instance.SecurityProvider.CurrentUser.ID)
                    imFir.AddDataParameter("chdat", Now)
                    imFir.PerformInsert()
                    firmenID = FMCommon.GetMaxAutoIDFromTable(ds, "T_firmenverwaltung", "autoid")
                End If
                imdoc.AddDataParameter("typ", "Versicherungsevidenz")
                imdoc.AddDataParameter("Status", "G")
                If xl(Row, 2) IsNot Nothing Then
                    imdoc.AddDataParameter("Bezeichnung", xl(Row, 2).ToString)
                Else
                    ' Rows without a policy number still get a title that names the sheet row, for
                    ' example 'keine Polizzennummer Zeile:7'.
                    imdoc.AddDataParameter("Bezeichnung", "keine Polizzennummer Zeile:" & Row)
                End If

                imdoc.AddDataParameter("LaufzeitVon", xl(Row, 10))
                imdoc.AddDataParameter("LaufzeitBis", xl(Row, 11))

                imdoc.AddDataParameter("Bemerkung", xl(Row, 29))
                imdoc.AddDataParameter("Bearbeiter", xl(Row, 31))

                imdoc.AddDataParameter("AuftragnehmerID", firmenID)

                imdoc.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                imdoc.AddDataParameter("crdat", Now)


                imdoc.PerformInsert()

                Dim maxvertrag As Integer = TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_pm_doc", "autoid")

                imdoc = New TORTERIO.BLL.InsertUpateManager(ds, "T_PM_DOC_VERSICHERUNG")


                If Not xl(Row, 7) Is Nothing Then
                    ' Columns 7, 8, 25 and 24 become account entries labelled Versicherungssumme,
                    ' Praemie, Gesamtbetrag and KFZSteuer for this contract, each only when the
                    ' cell is not empty. Points are removed from the text first, so '1.250' is
                    ' passed as 1250.
                    TORTERIO.BLL.FMKonto.InsertKontodaten(ds, "Prozessdokumente", "Versicherungsevidenz", "Versicherungssumme", maxvertrag, xl(Row, 7).ToString.Replace(".", ""))
                    TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_fm_konto", "autoid")
                End If
                If Not xl(Row, 8) Is Nothing Then
                    TORTERIO.BLL.FMKonto.InsertKontodaten(ds, "Prozessdokumente", "Versicherungsevidenz", "Praemie", maxvertrag, xl(Row, 8).ToString.Replace(".", ""))
                    TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_fm_konto", "autoid")
                End If

                If Not xl(Row, 25) Is Nothing Then
                    TORTERIO.BLL.FMKonto.InsertKontodaten(ds, "Prozessdokumente", "Versicherungsevidenz", "Gesamtbetrag", maxvertrag, xl(Row, 25).ToString.Replace(".", ""))
                    TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_fm_konto", "autoid")
                End If
                If Not xl(Row, 24) Is Nothing Then
                    TORTERIO.BLL.FMKonto.InsertKontodaten(ds, "Prozessdokumente", "Versicherungsevidenz", "KFZSteuer", maxvertrag, xl(Row, 24).ToString.Replace(".", ""))
                    TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_fm_konto", "autoid")
                End If

                ' The insurance row is inserted after the account entries; both are keyed by the
                ' same contract id.
                imdoc.AddDataParameter("VertragRefID", maxvertrag)
                imdoc.AddDataParameter("VersichertesObjekt", xl(Row, 3))
                imdoc.AddDataParameter("Praemienzahler", xl(Row, 9))
                imdoc.AddDataParameter("VerwAbteilung", xl(Row, 12))

                imdoc.AddDataParameter("Versicherungsnehmer", xl(Row, 13))
                imdoc.AddDataParameter("Markler", xl(Row, 14))
                imdoc.AddDataParameter("Kennzeichen", xl(Row, 15))
                If Not xl(Row, 16) Is Nothing Then
                    imdoc.AddDataParameter("Inventarnummer", xl(Row, 16).ToString)
                End If
                imdoc.AddDataParameter("Hubraum", xl(Row, 17))
                imdoc.AddDataParameter("KW", xl(Row, 18))
                imdoc.AddDataParameter("Type", xl(Row, 19))
                ' A four-character first-registration value is treated as a year and completed to
                ' the first of January by putting 01.01. in front; any other value is passed as it
                ' is.
                If Not xl(Row, 20) Is Nothing AndAlso xl(Row, 20).ToString.Length = 4 Then
                    Dim datum As String = "01.01." & xl(Row, 20)
                    imdoc.AddDataParameter("Erstzulassung", datum)
                Else
                    imdoc.AddDataParameter("Erstzulassung", xl(Row, 20))
                End If

                If Not xl(Row, 21) Is Nothing Then
                    imdoc.AddDataParameter("Fahrgestellnummer", xl(Row, 21).ToString)
                End If

                imdoc.AddDataParameter("Bonus", xl(Row, 22))
                imdoc.AddDataParameter("Fahrzeugart", xl(Row, 23))

                imdoc.AddDataParameter("Anmeldung", xl(Row, 26))
                imdoc.AddDataParameter("Abmeldung", xl(Row, 27))
                imdoc.AddDataParameter("Ummeldung", xl(Row, 28))

                imdoc.AddDataParameter("Zusatzinformation", xl(Row, 30))

                imdoc.AddDataParameter("CRUID", PlugInManager.Instance.SecurityProvider.CurrentUser.ID)
                imdoc.AddDataParameter("CRDAT", Now)


                imdoc.PerformInsert()

                If Not xl(Row, 4) Is Nothing Then
                    ' Column 4 lists categories separated by semicolons. Each piece becomes its
                    ' own row after leading spaces and line breaks are removed, so 'A; B' gives A
                    ' and B, and a trailing semicolon gives a row with an empty category.
                    For Each kat In xl(Row, 4).ToString.Split(";"c)
                        imdoc = New TORTERIO.BLL.InsertUpateManager(ds, "T_PM_DOC_VERSICHERUNG_KATEGORIE")
                        imdoc.AddDataParameter("VertragRefID", maxvertrag)
                        ' vbNewLine (CR LF) is removed before vbLf, so both full line breaks and
                        ' lone line feeds vanish; a lone CR stays.
                        imdoc.AddDataParameter("Kategorie", kat.TrimStart(" "c).Replace(vbNewLine, "").Replace(vbLf, ""))
                        imdoc.AddDataParameter("cruid", PlugInManager.Instance.SecurityProvider.CurrentUser.ID)
                        imdoc.AddDataParameter("crdat", Now)
                        imdoc.PerformInsert()
                    Next
                End If

                CurrentRow += 1
            Next

            ResultLog &= vbNewLine & CurrentRow & " Verträge hinzugefügt" & vbNewLine

            If ResultLog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(ResultLog, 800, 600, "Information Import Verträge")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Prozessdokumente), "Fehler beim Import der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds price history from rows of an external database whose tag contains 'erhöh'. Each
    ''' row's txt holds space-separated key=value tokens: w= is the new price, d= its start
    ''' (converted by FromX8Date) and n= its sequence number within one object. A price ends the day
    ''' before the next-numbered row of the same object starts; the last one stays open.
    ''' </summary>
    Public Shared Sub ImportLANSAFEN_Rechnungen(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try
            ' The three-part name reads from another database through the same connection, so the
            ' account behind ds needs access to it.
            Dim sql As String = "select * from [lansafen_keylogic].[dbo].[Q_LANSAFENTree]" & vbNewLine
            sql &= "where tag Like '%erhöh%'" & vbNewLine
            sql &= "order by txtid"
            Dim dt As DataTable
            dt = ds.RunQuery(sql)

            ' preis, gültigvon and reference are declared outside the loop, so a row missing one
            ' of the tokens keeps that value from the previous row, and the txtid order then
            ' matters.
            Dim preis As Double = 0
            Dim gültigvon As DateTime
            Dim reference As Integer = 0
            For Each row As DataRow In dt.Rows
                Dim arr() As String = row("txt").ToString().Split(" "c)

                For Each arrtmp In arr
                    ' Tokens are tested with Contains, not by prefix, in the order w=, d=, q=, n=,
                    ' so a token is used for the first key it contains. 'w=125' sets preis to 125
                    ' through implicit conversion, which follows the current culture.
                    If arrtmp.Contains("w=") Then
                        preis = arrtmp.Replace("w=", "")
                    ElseIf arrtmp.Contains("d=") Then
                        gültigvon = FMCommon.FromX8Date(arrtmp.Replace("d=", ""))
                    ElseIf arrtmp.Contains("q=") Then
                        arrtmp.Replace("q=", "")
                    ElseIf arrtmp.Contains("n=") Then
                        ' reference is an Integer, so 'n=3' gives 3 through implicit conversion; a
                        ' non-numeric value throws into the catch.
                        reference = arrtmp.Replace("n=", "")
                    End If
                Next

                ' The contract is found by its external id; objid is placed in the SQL as an
                ' unquoted number.
                Dim findvertrag As String = "select autoid from t_pm_doc where external_id=" & row("objid")
                Dim dtVertrag As DataTable
                dtVertrag = ds.RunQuery(findvertrag)
                ' With no matching contract Rows(0) throws and the catch ends the run; price rows
                ' already inserted stay, since no transaction is used.
                Dim vertragid As Integer = dtVertrag.Rows(0)("autoid")

                Dim sqlnext As String = "select * from [lansafen_keylogic].[dbo].[Q_LANSAFENTree]" & vbNewLine
                sqlnext &= "where tag Like '%erhöh%'" & vbNewLine
                sqlnext &= "and  objid = " & row("objid")
                ' For reference 2 the follow-up row is searched with txt like '%n=3%'.
                sqlnext &= "and txt like '%n=" & reference + 1 & "%'"
                Dim dtNext As DataTable
                dtNext = ds.RunQuery(sqlnext)

                Dim gültigBis As Nullable(Of DateTime) = Nothing
                For Each rowNext As DataRow In dtNext.Rows
                    Dim arrNext() As String = rowNext("txt").ToString().Split(" "c)
                    ' The like above also matches longer numbers (n=20 for n=2).
                    If Not arrNext.Contains("n=" & reference + 1) Then Continue For
                    ' If several rows pass the exact check, the d= of the last one wins.
                    For Each arrtmp In arrNext
                        If arrtmp.Contains("d=") Then
                            gültigBis = FMCommon.FromX8Date(arrtmp.Replace("d=", ""))
                        End If
                    Next
                Next

                Dim im As New BLL.InsertUpateManager(ds, "T_PM_VERTRAG_PREISHISTORIE")
                im.AddDataParameter("vertragrefid", vertragid)
                im.AddDataParameter("typ", 1)
                im.AddDataParameter("typwert", preis)
                im.AddDataParameter("preisvon", gültigvon)
                im.AddDataParameter("preis", preis)
                ' Only a follow-up row closes the range: preisbis is the day before the next
                ' start, so consecutive prices do not overlap, and the last increase of an object
                ' gets no preisbis.
                If gültigBis.HasValue Then
                    im.AddDataParameter("preisbis", gültigBis.Value.AddDays(-1))
                End If
                im.PerformInsert()
            Next

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Prozessdokumente), "Fehler beim Import der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the staff-flat data with a workbook sheet. It deletes persons of type 55 and all
    ''' tenants, areas, tenant allocations and rent contracts. Each row then gets an area and an
    ''' allocation, and an occupied flat also gets a person, a tenant and a rent contract, made once
    ''' per personnel number and reused for that person's later flats.
    ''' </summary>
    Public Shared Sub ImportVELDATEC_Dienstwohnungen(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try
            Dim ResultLog As String = ""


            'lösche 
            '1.person 
            '2.mieter
            '3.miet_areal
            '4.mieter_zuw
            '5.vertrag


            '' delete 
            Dim sql As String = "delete from T_FMs_person where perstype=55"
            ' Persons of type 55 are the ones InsertPerson below creates; the other four tables
            ' are emptied completely.
            ds.ExcecuteNonQuery(sql)
            sql = "delete from t_miet_mieter"
            ds.ExcecuteNonQuery(sql)
            sql = "delete from t_miet_areal"
            ds.ExcecuteNonQuery(sql)
            sql = "delete from T_MIET_MIETER_ZUW"
            ds.ExcecuteNonQuery(sql)
            sql = "delete from T_MIET_VERTRAG"
            ds.ExcecuteNonQuery(sql)

            ResultLog &= "Personen gelöscht" & vbNewLine

            Dim pfad As String = "D:\Firma\SOLBEFEN\Dienstwhg-Stand-30-06-2018.xlsx"
            Dim xlApp As Object
            xlApp = CreateObject("Excel.Application")
            xlApp.Visible = True
            ' The first sheet is taken by position; the workbook path is fixed.
            Dim exceldata = xlApp.Workbooks.Open(pfad).Worksheets(1)

            Dim CurrentRow As Integer = 0

            Dim xl As Array
            xl = exceldata.UsedRange.Value

            xlApp.Quit()

            ' The tenant made for each personnel number in this run.
            Dim mieterIds As New Dictionary(Of String, Integer)
            ' MieterId carries over between rows and changes only when a tenant is made or a known
            ' one is found.
            Dim MieterId As Integer = 0
            Dim ArealID As Integer = 0

            '1.person 
            '2.mieter
            '3.miet_areal
            '4.mieter_zuw
            '5.vertrag
            Dim DateFrom As String = "20180101000000"
            ' Every area and allocation ends on this fixed far-off value, while DateFrom is
            ' recomputed per row below.
            Dim DateTo As String = "20680101000000"

            ResultLog &= "Beginn Import" & vbNewLine

            For Row = 2 To xl.GetUpperBound(0)
                'schritt 1 
                Dim ArealName As String = xl(Row, 3)
                Dim ArealDesc As String = "DW " & xl(Row, 4)
                ' The area key is '3', then column 1, then '-001', so column 1 holding 456 gives
                ' 3456-001.
                Dim arealRKVID As String = "3" & xl(Row, 1) & "-001"
                ' Column 50 is the start date, turned into the 14-character form by ToX14Date; an
                ' empty cell gives the fixed fallback below.
                If Not xl(Row, 50) Is Nothing AndAlso xl(Row, 50).ToString.Length > 0 Then
                    DateFrom = FMCommon.ToX14Date(xl(Row, 50))
                Else
                    DateFrom = "19900101000000"
                End If

                ' "f r e i" or an empty name cell marks an empty flat. Such rows get an area and an
                ' allocation but no person, tenant or contract.
                If xl(Row, 10) IsNot Nothing AndAlso Not xl(Row, 10).ToString.ToLower = "f r e i" Then
                    ' The name cell is split at spaces: the first word is the first name and the
                    ' second the surname, so 'X Y Z' gives first name X and surname Y, and a
                    ' single word makes arr(1) throw into the catch.
                    Dim arr() As String = xl(Row, 10).ToString.Split(" "c)
                    Dim Vorname As String = arr(0)
                    Dim Name As String = arr(1)
                    ' The personnel number from column 12 is left-padded with zeros and cut to its
                    ' last seven characters: 1234 gives 0001234, and 12345678 gives 2345678.
                    Dim Personalnummer As String = Right("000000" & xl(Row, 12), 7)
                    ' mieterIds is filled only during this run; the deletes above make it the
                    ' complete set of tenants.
                    If Not mieterIds.ContainsKey(Personalnummer) Then
                        '' Insert person
                        FMPerson.InsertPerson(ds, Personalnummer, Name, Vorname, 1, True, 55)

                        ResultLog &= "Person erfolgreich angelegt " & Personalnummer & vbNewLine
                        ' Column 11 is written to three person columns at once, matched by the
                        ' personnel number just inserted.
                        If Not xl(Row, 11) Is Nothing AndAlso xl(Row, 11).ToString <> String.Empty Then
                            Dim imPerson As New TORTERIO.BLL.InsertUpateManager(ds, "t_fms_person")
                            imPerson.AddDataParameter("dstnrz", xl(Row, 11))
                            imPerson.AddDataParameter("orgbez", xl(Row, 11))
                            imPerson.AddDataParameter("dstnrzk", xl(Row, 11))
                            imPerson.AddWhereParameter("pnr", Personalnummer)
                            imPerson.PerformUpdate()
                        End If


                        '' insert Mieter 
                        Dim imdoc As New TORTERIO.BLL.InsertUpateManager(ds, "t_miet_mieter")
                        ' The tenant name is surname, then first name.
                        imdoc.AddDataParameter("Name", Name & " " & Vorname)
                        imdoc.AddDataParameter("pnr", Personalnummer)
                        imdoc.PerformInsert()

                        ' Read right after the insert, so the contract and the dictionary below
                        ' get the new tenant's id.
                        MieterId = TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_miet_mieter", "Mieter_ID")
                        ResultLog &= "Mieter angelegt " & Personalnummer & vbNewLine

                        '' inert vertrag
                        imdoc = New TORTERIO.BLL.InsertUpateManager(ds, "T_MIET_VERTRAG")
                        imdoc.AddDataParameter("mieterid", MieterId)
                        ' A rent contract exists only when column 8 holds an area; ' M²' is cut
                        ' off, so '75 M²' becomes 75, and column 9 is stored with it.
                        If Not xl(Row, 8) Is Nothing Then
                            imdoc.AddDataParameter("flaecheMV", xl(Row, 8).ToString.Replace(" M²", ""))
                            imdoc.AddDataParameter("aufbewahrung", xl(Row, 9))
                            imdoc.PerformInsert()
                            ResultLog &= "Zusatzspeicherung erfolgreich" & vbNewLine
                        End If

                        ' Registered after the contract, so later rows with the same personnel
                        ' number reuse this tenant.
                        mieterIds.Add(Personalnummer, MieterId)
                    Else
                        ' The flat goes to the tenant made for this number on its first row.
                        MieterId = mieterIds(Personalnummer)
                        ResultLog &= "Person NICHT angelegt. PNR bereits vorhanden /idx:" & Row & " " & Personalnummer & vbNewLine
                    End If
                End If

                ' Every row, free or occupied, gets an area.
                Dim imdoc2 As New TORTERIO.BLL.InsertUpateManager(ds, "t_miet_Areal")
                '        '' Insert areal

                'rkv_id, ref_areal_id, [name], desc ,state ,miet_typ, Date_from , date_to ,crdat cruid ,chdat ,chuid 
                imdoc2.AddDataParameter("rkv_id", arealRKVID)
                imdoc2.AddDataParameter("ref_areal_id", 0)
                imdoc2.AddDataParameter("Name", ArealName)
                imdoc2.AddDataParameter("desc", ArealDesc)
                imdoc2.AddDataParameter("state", 0)
                imdoc2.AddDataParameter("miet_typ", 1)

                imdoc2.AddDataParameter("Date_from", DateFrom)
                imdoc2.AddDataParameter("Date_to", DateTo)

                imdoc2.AddDataParameter("crdat", Now)
                imdoc2.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                imdoc2.AddDataParameter("chdat", Now)
                imdoc2.AddDataParameter("chuid", DRARALIOSecurityProvider.CurrentUser.ID)

                imdoc2.PerformInsert()

                ' The newest area_id is read back to link the allocation to this area.
                ArealID = TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_miet_Areal", "areal_id")
                ResultLog &= "Areal angelegt idx:" & Row & " " & arealRKVID & vbNewLine
                '' insert Zuordnung 
                ''T_MIET_MIETER_ZUW

                '  areal_id, mieter_id, [date_from], date_to, crdat, cruid ,chdat, chuid

                Dim imdoc3 As New TORTERIO.BLL.InsertUpateManager(ds, "T_MIET_MIETER_ZUW")
                imdoc3.AddDataParameter("areal_id", ArealID)
                ' Free or unnamed flats are allocated to tenant 0 by the same test used above.
                ' MieterId still holds the previous tenant's id at this point, so the test is
                ' needed here.
                imdoc3.AddDataParameter("mieter_id", If(xl(Row, 10) Is Nothing OrElse xl(Row, 10).ToString.ToLower = "f r e i", 0, MieterId))
                imdoc3.AddDataParameter("date_from", DateFrom)
                imdoc3.AddDataParameter("date_to", DateTo)

                imdoc3.AddDataParameter("crdat", Now)
                imdoc3.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                imdoc3.AddDataParameter("chdat", Now)
                imdoc3.AddDataParameter("chuid", DRARALIOSecurityProvider.CurrentUser.ID)
                imdoc3.PerformInsert()
            Next

            ResultLog &= vbNewLine & CurrentRow & " Personen hinzugefügt" & vbNewLine

            If ResultLog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(ResultLog, 800, 600, "Information Import Dienstwohnungen")
            End If
            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Prozessdokumente), "Fehler beim Import der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Imports contracts and links their documents from the first sheet of a workbook read with
    ''' OfficeOpenXml, all inside one transaction. Each row with an RKVID creates missing companies
    ''' and a keyword, a T_PM_DOC header marked with creator 7777 and a t_pm_vertrag row, and it
    ''' links extra properties. A given document id gets its file stored and its keys moved to
    ''' PMDoc-&lt;id&gt;; without one, a PDF named after the title is added as a new document.
    ''' </summary>
    Public Shared Sub DRARALIO_ImportDokumente(ds As TORTERIO.XMLStructure.TORTERIODataSource, ImportFile As String, ImportPfadNeuDokumente As String)
        Dim resultlog As String = ""
        Dim resultlogerror As String = ""
        Try
            ' The transaction starts before the file check, so it is committed even when the file
            ' is missing and nothing was written.
            ds.BeginTransaction()

            If System.IO.File.Exists(ImportFile) Then
                Dim importFileInfo As FileInfo
                importFileInfo = New FileInfo(ImportFile)
                Using p As ExcelPackage = New ExcelPackage(importFileInfo)
                    Dim w As ExcelWorksheet = p.Workbook.Worksheets(1)
                    ' Dimension.End.Row is the last used row; an empty sheet has no dimension and
                    ' the access throws, which rolls back.
                    Dim endrow As Integer = w.Dimension.[End].Row
                    For i = 2 To endrow
                        ' Rows without an RKVID in column 3 are skipped; an empty cell is Nothing
                        ' and compares equal to String.Empty.
                        If w.Cells(i, 3).Value <> String.Empty Then

                            Dim vertragsstatus As String = w.Cells(i, 2).Value
                            Dim rkvid As String = w.Cells(i, 3).Value
                            Dim liegenschaften As New List(Of String)
                            Dim bezeichnung As String = w.Cells(i, 5).Value
                            Dim vertragsart As String = w.Cells(i, 6).Value
                            Dim geber As String = w.Cells(i, 7).Value
                            Dim nehmer As String = w.Cells(i, 8).Value
                            Dim az As String = w.Cells(i, 9).Value
                            Dim datumverteag As String = w.Cells(i, 10).Value
                            Dim laufzeitvon As String = w.Cells(i, 11).Value
                            Dim laufzeitbis As String = w.Cells(i, 12).Value
                            ' Column 13 (limited or not) is read with ToString and column 2
                            ' (status) is lowered below. An empty cell in either throws and rolls
                            ' back the whole import.
                            Dim befristet As String = w.Cells(i, 13).Value.ToString.ToLower
                            Dim kuendigung As String = w.Cells(i, 14).Value
                            Dim filename As String = w.Cells(i, 25).Value
                            Dim docid As String = w.Cells(i, 16).Value
                            Dim bemerkung As String = w.Cells(i, 27).Value

                            Dim geberID As Integer = 0
                            Dim nehmerID As Integer = 0
                            Dim maxvertrag As Integer = 0

                            ' Column 3 may hold several property keys separated by semicolons. The
                            ' first becomes the contract's RKVID and the rest go to
                            ' t_pm_doc_liegzuw: '000123-001;000456;000789' gives RKVID 000123-001
                            ' and two extra properties. Split always returns at least one piece.
                            Dim arrLieg() As String = rkvid.Split(";"c)
                            If arrLieg.Length > 0 Then
                                Dim idx As Integer = 0
                                For Each kons As String In arrLieg
                                    If idx = 0 Then
                                        rkvid = kons
                                    Else
                                        liegenschaften.Add(kons)
                                    End If
                                    idx += 1
                                Next
                            End If


                            ' The grantor is looked up by company name among rows not marked as
                            ' deleted. When none exists it is created through UpdateInsertFirma,
                            ' whose return value is taken as the new id. An empty cell leaves
                            ' geberID at 0.
                            If Not geber Is Nothing Then
                                Dim sql22 As String = "select * from t_firmenverwaltung where firma='" & SqlText(geber) & "' and (geloescht is null or geloescht = '0')"
                                Dim dt11 As DataTable
                                dt11 = ds.RunQuery(sql22)
                                If dt11.Rows.Count = 0 Then

                                    geberID = TORTERIO.BLL.FMFirmen.UpdateInsertFirma(ds, 0, 0, -1, "", geber, "", "", "", "", "", "", "", "autom. Anlagen von Prozessdokumenten", "")
                                    resultlog &= "Geber wurde angelegt(" & geber & ")" & vbNewLine
                                Else
                                    geberID = CInt(dt11.Rows(0)("autoid"))
                                End If
                            End If

                            ' The contractor is resolved the same way, into nehmerID.
                            If Not nehmer Is Nothing Then
                                Dim sql23 As String = "select * from t_firmenverwaltung where firma='" & SqlText(nehmer) & "' and (geloescht is null or geloescht = '0')"
                                Dim dt22 As DataTable
                                dt22 = ds.RunQuery(sql23)
                                If dt22.Rows.Count = 0 Then

                                    nehmerID = TORTERIO.BLL.FMFirmen.UpdateInsertFirma(ds, 0, 0, -1, "", nehmer, "", "", "", "", "", "", "", "autom. Anlagen von Prozessdokumenten", "")
                                    resultlog &= "Nehmer wurde angelegt(" & nehmer & ")" & vbNewLine
                                Else
                                    nehmerID = CInt(dt22.Rows(0)("autoid"))
                                End If
                            End If

                            ' The contract kind is added to t_doc_schlagwort when it is missing,
                            ' before documents get keywords built from it below.
                            Dim sqlschlagwort As String = "select * from t_doc_schlagwort where schlagwort='" & SqlText(vertragsart) & "'"
                            Dim dt As DataTable
                            dt = ds.RunQuery(sqlschlagwort)
                            If dt.Rows.Count = 0 Then
                                Dim im As New BLL.InsertUpateManager(ds, "t_doc_schlagwort")
                                im.AddDataParameter("schlagwort", vertragsart)
                                im.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                                im.AddDataParameter("crdat", Now)
                                im.AddDataParameter("Unterscheidung", "Schlagwort")
                                im.PerformInsert()
                            End If
                            Dim imAkten As New TORTERIO.BLL.InsertUpateManager(ds, "t_pm_doc")

                            imAkten.AddDataParameter("Typ", "Vertrag")
                            imAkten.AddDataParameter("Bezeichnung", bezeichnung)
                            ' Dates from the sheet go through FromX8Date; empty cells leave the
                            ' column out of the insert.
                            If laufzeitvon IsNot Nothing Then
                                imAkten.AddDataParameter("laufzeitvon", FMCommon.FromX8Date(laufzeitvon))
                            End If

                            If laufzeitbis IsNot Nothing Then
                                imAkten.AddDataParameter("laufzeitbis", FMCommon.FromX8Date(laufzeitbis))
                            End If

                            imAkten.AddDataParameter("rkvid", rkvid)
                            imAkten.AddDataParameter("auftragnehmerID", nehmerID)
                            imAkten.AddDataParameter("auftraggeberID", geberID)
                            imAkten.AddDataParameter("bemerkung", bemerkung)


                            ' Contracts from this import are marked by creator 7777.
                            ' DRARALIO_Schlagwoerter selects them by that mark.
                            imAkten.AddDataParameter("cruid", 7777)
                            imAkten.AddDataParameter("crdat", Now)
                            imAkten.PerformInsert()

                            ' SelectMaxId reads the largest AutoId after the insert. It keys the
                            ' detail row, the extra properties and the PMDoc- document key.
                            maxvertrag = imAkten.SelectMaxId("AutoId")

                            imAkten = New TORTERIO.BLL.InsertUpateManager(ds, "T_pm_vertrag")
                            imAkten.AddDataParameter("vertragsid", maxvertrag)
                            imAkten.AddDataParameter("kuendigungsmoeglichkeit", kuendigung)
                            imAkten.AddDataParameter("vertragsart", vertragsart)
                            imAkten.AddDataParameter("az", If(az, ""))

                            ' Only the exact lowered words befristet and unbefristet set the flag;
                            ' any other text leaves vertragBefristet out of the insert.
                            If befristet = "befristet" Then
                                imAkten.AddDataParameter("vertragBefristet", 1)
                            ElseIf befristet = "unbefristet" Then
                                imAkten.AddDataParameter("vertragBefristet", 0)
                            End If
                            If Not datumverteag Is Nothing Then
                                imAkten.AddDataParameter("DatumVertrag", FMCommon.FromX8Date(datumverteag))
                            End If
                            ' The status maps gekündigt to 1 and gültig to 0; other values leave
                            ' vertraggekuendigt unset.
                            If vertragsstatus.ToLower = "gekündigt" Then
                                imAkten.AddDataParameter("vertraggekuendigt", 1)
                            ElseIf vertragsstatus.ToLower = "gültig" Then
                                imAkten.AddDataParameter("vertraggekuendigt", 0)
                            End If

                            imAkten.PerformInsert()

                            resultlog &= "Vertrag angelegt (" & i & ")" & vbNewLine

                            If liegenschaften.Count > 0 Then
                                For Each liegtmp In liegenschaften
                                    Dim imakten2 As New TORTERIO.BLL.InsertUpateManager(ds, "t_pm_doc_liegzuw")
                                    imakten2.AddDataParameter("vertragrefid", maxvertrag)
                                    imakten2.AddDataParameter("liegid", liegtmp)
                                    imakten2.AddDataParameter("chuid", DRARALIOSecurityProvider.CurrentUser.ID)
                                    imakten2.AddDataParameter("chdat", Now)
                                    imakten2.PerformInsert()
                                    resultlog &= "Zusätzliche Liegenschaten hinzugefügt liegid: " & liegtmp & vbNewLine
                                Next
                            End If

                            ' Column 16 holds an existing document id; CInt makes a non-numeric
                            ' value throw, which rolls back the whole import.
                            If Not docid Is Nothing Then
                                Dim sql5 As String = "select * from ixdoc where id=" & CInt(docid)
                                Dim dt1 As DataTable = ds.RunQuery(sql5)
                                If dt1.Rows.Count > 0 Then
                                    Dim doco As Document = FMDocuments.SelectDocument(ds, CInt(docid))

                                    ' The keyword text is the contract kind followed by
                                    ' ;Erstimport;, the same form DRARALIO_Schlagwoerter writes.
                                    doco.Schlagwoerter = vertragsart & ";Erstimport;"

                                    ' Column 25 names the file to attach. Only when it exists is
                                    ' the binary stored and the document moved to the contract.
                                    If IO.File.Exists(filename) Then
                                        doco.SetDataAndCompress(filename)


                                        Dim sqdoctmp As String = "select * from t_doc_bin where docid=" & CInt(docid)
                                        Dim dtdoctmp As DataTable = ds.RunQuery(sqdoctmp)
                                        ' The binary is inserted only if t_doc_bin has none for
                                        ' this id, so an existing binary is kept and the case is
                                        ' logged.
                                        If dtdoctmp.Rows.Count = 0 Then

                                            Dim NewParameters As New List(Of DbParameter)
                                            NewParameters.Add(ds.GetNewParameter("id", docid))
                                            NewParameters.Add(ds.GetNewParameter("data", doco.Data))
                                            ' Missing file dates are written as DBNull, since an
                                            ' empty Nullable has no value to pass.
                                            NewParameters.Add(ds.GetNewParameter("created", If(Not doco.FileCreateDate.HasValue, DBNull.Value, doco.FileCreateDate.Value)))
                                            NewParameters.Add(ds.GetNewParameter("changed", If(Not doco.FileChangeDate.HasValue, DBNull.Value, doco.FileChangeDate.Value)))
                                            NewParameters.Add(ds.GetNewParameter("@format", doco.BinaryFormat))

                                            NewParameters.Add(ds.GetNewParameter("@cruid", 0))
                                            NewParameters.Add(ds.GetNewParameter("@chuid", 0))
                                            NewParameters.Add(ds.GetNewParameter("@crdat", Now))
                                            NewParameters.Add(ds.GetNewParameter("@chdat", Now))
                                            ds.ExcecuteNonQuery("INSERT INTO T_DOC_BIN (DocId,DocumentData,FileCreatedDate,FileChangedDate,BinaryFormat,cruid,crdat,chuid,chdat) Values (@id,@data,@created,@changed,@format,@cruid,@crdat,@chuid,@chdat)", NewParameters.ToArray)

                                            ' The thumbnail, when present, is written by a second
                                            ' statement against the row just inserted.
                                            If Not doco.Thumbnail Is Nothing Then
                                                NewParameters.Clear()
                                                NewParameters.Add(ds.GetNewParameter("thumb", doco.Thumbnail))
                                                ds.ExcecuteNonQuery("update T_DOC_BIN set Thumbnail=@thumb where docid=" & doco.Id, NewParameters.ToArray)
                                            End If
                                        Else
                                            resultlog &= "DocID: " & docid & " ist bereits in der t_doc_bin vorhanden " & vbNewLine
                                        End If


                                        ' Category, wid and key are saved into the _old columns
                                        ' before the next update overwrites them; swapping the two
                                        ' statements would save the new values instead.
                                        Dim sqldoc2 As String = "update t_doc_ext set categoryid_old = categoryid,wid_old=wid, rkv_id_old=rkv_id where docid=" & CInt(docid)
                                        ds.ExcecuteNonQuery(sqldoc2)

                                        ' Moves the document to category 1360, wid 11 and key
                                        ' PMDoc-<contract id>, so contract 42 gives PMDoc-42, the
                                        ' key DRARALIO_Schlagwoerter parses. The three dates are
                                        ' written as quoted text from FromX8Date, or as '' when
                                        ' the cell is empty.
                                        Dim sqldoc As String = "update t_doc_ext set categoryid = 1360,wid=11, rkv_id='PMDoc-" & maxvertrag & "',AZ='" & SqlText(az) & "'"
                                        If Not datumverteag Is Nothing Then
                                            sqldoc &= ", Datum_Vertrag ='" & FMCommon.FromX8Date(datumverteag) & "'"
                                        Else
                                            sqldoc &= ", Datum_Vertrag =''"
                                        End If
                                        If Not laufzeitvon Is Nothing Then
                                            sqldoc &= ", Datum_Beginn ='" & FMCommon.FromX8Date(laufzeitvon) & "'"
                                        Else
                                            sqldoc &= ", Datum_Beginn =''"
                                        End If
                                        If Not laufzeitbis Is Nothing Then
                                            sqldoc &= ", Datum_Ende ='" & FMCommon.FromX8Date(laufzeitbis) & "'"
                                        Else
                                            sqldoc &= ", Datum_Ende =''"
                                        End If
                                        sqldoc &= " where docid=" & CInt(docid)

                                        ds.ExcecuteNonQuery(sqldoc)

                                        ' ixdoc gets the same PMDoc- key, so both tables agree.
                                        sqldoc = "update ixdoc set rkv='RKV',hid='NULL',rkvid='PMDoc-" & maxvertrag & "' where id = " & CInt(docid)
                                        ds.ExcecuteNonQuery(sqldoc)
                                    Else
                                        ' Without the file the document keeps its keys and no
                                        ' binary is stored, while the contract created above
                                        ' remains.
                                        resultlog &= "File nicht vorhanden RowIdx:" & i & " Dateiname: " & doco.DestFile & vbNewLine
                                    End If
                                Else
                                    ' Logged in both texts so the row appears in the error block
                                    ' that heads the window.
                                    resultlogerror &= "DokumentenID ist NICHT vorhanden rowidx:" & i & " Docid=" & docid & " Vertrag wurde angelegt. Dokument konnte nicht zugewiesen werden." & vbNewLine
                                    resultlog &= "DokumentenID ist NICHT vorhanden rowidx:" & i & " Docid=" & docid & " Vertrag wurde angelegt. Dokument konnte nicht zugewiesen werden." & vbNewLine
                                End If
                            Else
                                resultlog &= "keine Docid Vorhanden rowIDX:" & i & vbNewLine
                                Dim document3 As New Document

                                document3.Category = 1360
                                document3.Word = 11
                                ' The new document gets the same PMDoc- key that an existing
                                ' document is given above.
                                document3.Key = "PMDoc-" & maxvertrag

                                document3.KeyType = DocumentHelper.DocumentKeyType.AbteilungOderLiegenschaftOderGeberNehmer
                                If ImportPfadNeuDokumente <> String.Empty Then

                                    ' The PDF is found by title: title 'Vertrag A' means the file
                                    ' 'Vertrag A.pdf' in the given folder. An empty folder setting
                                    ' or a missing file leaves SourceFile as Nothing.
                                    If File.Exists(ImportPfadNeuDokumente & "\" & bezeichnung & ".pdf") Then
                                        document3.SourceFile = ImportPfadNeuDokumente & "\" & bezeichnung & ".pdf"
                                    End If
                                End If
                                document3.Directory = ""
                                document3.Bezeichnung = bezeichnung
                                document3.Kurzinfo = ""
                                document3.Aktenzeichnung = az

                                ' These compare with String.Empty, which treats Nothing as empty
                                ' as well.
                                If laufzeitvon <> String.Empty Then
                                    document3.DatumBegin = FMCommon.FromX8Date(laufzeitvon)
                                End If
                                If laufzeitbis <> String.Empty Then
                                    document3.DatumEnde = FMCommon.FromX8Date(laufzeitbis)
                                End If


                                document3.Schlagwoerter = vertragsart & ";Erstimport;"
                                document3.DataType = DocumentHelper.DocumentDataType.Att_Infrarot
                                If document3.SourceFile IsNot Nothing Then
                                    document3.SetNewDocumentData(document3.SourceFile)
                                Else
                                    resultlog &= "keine Docid und kein File vorhanden idx:" & i & vbNewLine
                                End If
                                ' Only a found PDF produces a document record, inserted with user
                                ' 7777; otherwise the contract stays without a document and the
                                ' row is listed as an error.
                                If document3.SourceFile Is Nothing Then
                                    document3.SourceFile = ""
                                    resultlogerror &= "kein Dokumentenpfad - kein eintrag in ixdoc,t_doc_ext idx:" & i & vbNewLine
                                    resultlog &= "kein Dokumentenpfad - kein eintrag in ixdoc,t_doc_ext idx:" & i & vbNewLine
                                Else
                                    FMDocuments.InsertDocument(ds, document3, 7777, Nothing)
                                    resultlog &= "Dokument in ixdoc und t_doc_ext hinzugefügt idx:" & i & vbNewLine
                                End If

                            End If
                        End If
                    Next
                End Using
            Else
                resultlog &= "ImportFile ist nicht vorhanden" & vbNewLine
            End If

            If resultlog <> String.Empty Then
                ' Errors come first, then four blank lines, then the full log.
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(resultlogerror & vbNewLine & vbNewLine & vbNewLine & vbNewLine & resultlog, 800, 600, "Information Update ")
            End If

            ' The commit comes only after all rows and after the window. Any exception before it
            ' rolls back everything written in the transaction.
            ds.CommitTransaction()
            MsgBox("durch")
        Catch ex As Exception
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Allgemein), "Fehler beim Update" & vbNewLine & ex.Message, ex)
            ' The log is shown after a failure too, listing the rows handled before it, although
            ' their writes were rolled back.
            TORTERIO.BLL.FMCommon.ShowMeldungsFenster(resultlogerror & vbNewLine & vbNewLine & vbNewLine & vbNewLine & resultlog, 800, 600, "Information Update ")
        End Try
    End Sub

    ''' <summary>
    ''' Dry run of DRARALIO_ImportDokumente on the same columns. It only checks document ids and
    ''' expected PDF files and writes nothing, so it needs no transaction.
    ''' </summary>
    Public Shared Sub DRARALIO_ImportDokumenteUeberpruefung(ds As TORTERIO.XMLStructure.TORTERIODataSource, ImportFile As String, ImportPfadNeuDokumente As String)
        Try
            Dim resultlog As String = ""
            Dim resultlogerror As String = ""

            If System.IO.File.Exists(ImportFile) Then
                Dim importFileInfo As FileInfo
                importFileInfo = New FileInfo(ImportFile)
                Using p As ExcelPackage = New ExcelPackage(importFileInfo)
                    Dim w As ExcelWorksheet = p.Workbook.Worksheets(1)
                    Dim endrow As Integer = w.Dimension.[End].Row
                    For i = 2 To endrow
                        If w.Cells(i, 3).Value <> String.Empty Then

                            Dim vertragsstatus As String = w.Cells(i, 2).Value
                            Dim rkvid As String = w.Cells(i, 3).Value
                            Dim liegenschaften As New List(Of String)
                            Dim bezeichnung As String = w.Cells(i, 5).Value
                            Dim vertragsart As String = w.Cells(i, 6).Value
                            Dim geber As String = w.Cells(i, 7).Value
                            Dim nehmer As String = w.Cells(i, 8).Value
                            Dim az As String = w.Cells(i, 9).Value
                            Dim datumverteag As String = w.Cells(i, 10).Value
                            Dim laufzeitvon As String = w.Cells(i, 11).Value
                            Dim laufzeitbis As String = w.Cells(i, 12).Value
                            ' Column 13 is read with ToString here as in the import, so an empty
                            ' cell throws and the catch ends the check.
                            Dim befristet As String = w.Cells(i, 13).Value.ToString.ToLower
                            Dim kuendigung As String = w.Cells(i, 14).Value
                            Dim filename As String = w.Cells(i, 25).Value
                            Dim docid As String = w.Cells(i, 16).Value

                            Dim maxvertrag As Integer = 0


                            ' Only the existence of the document id in ixdoc is checked; the file
                            ' named in column 25 is not.
                            If Not docid Is Nothing Then
                                Dim sql5 As String = "select * from ixdoc where id=" & CInt(docid)
                                Dim dt1 As DataTable = ds.RunQuery(sql5)
                                If dt1.Rows.Count = 0 Then

                                    resultlogerror &= "DokumentenID ist NICHT vorhanden rowidx:" & i & " Docid=" & docid & " Vertrag wurde angelegt. Dokument konnte nicht zugewiesen werden." & vbNewLine

                                End If
                            Else
                                resultlog &= "keine Docid Vorhanden rowIDX:" & i & vbNewLine
                                Dim document3 As New Document

                                document3.Category = 1360
                                document3.Word = 11
                                ' maxvertrag is 0 here, since no contract is created; the object
                                ' is never stored, so its key has no effect.
                                document3.Key = "PMDoc-" & maxvertrag

                                document3.KeyType = DocumentHelper.DocumentKeyType.AbteilungOderLiegenschaftOderGeberNehmer
                                If ImportPfadNeuDokumente <> String.Empty Then
                                    If File.Exists(ImportPfadNeuDokumente & "\" & bezeichnung & ".pdf") Then
                                        document3.SourceFile = ImportPfadNeuDokumente & "\" & bezeichnung & ".pdf"
                                    End If
                                End If
                                document3.Directory = ""
                                document3.Bezeichnung = bezeichnung
                                document3.Kurzinfo = ""
                                document3.Aktenzeichnung = az


                                document3.Schlagwoerter = vertragsart & ";Erstimport;"
                                document3.DataType = DocumentHelper.DocumentDataType.Att_Infrarot
                                ' Without a found PDF the row is reported as an error; with one it
                                ' is reported as a row the import would add.
                                If document3.SourceFile Is Nothing Then
                                    resultlog &= "keine Docid und kein File vorhanden idx:" & i & vbNewLine
                                End If
                                If document3.SourceFile Is Nothing Then
                                    document3.SourceFile = ""
                                    resultlogerror &= "kein Dokumentenpfad - kein eintrag in ixdoc,t_doc_ext idx:" & i & vbNewLine
                                    resultlog &= "kein Dokumentenpfad - kein eintrag in ixdoc,t_doc_ext idx:" & i & vbNewLine
                                Else
                                    resultlog &= "Dokument in ixdoc und t_doc_ext hinzugefügt idx:" & i & vbNewLine
                                End If

                            End If
                        End If
                    Next
                End Using
            Else
                resultlog &= "ImportFile ist nicht vorhanden" & vbNewLine
            End If

            If resultlog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(resultlogerror & vbNewLine & vbNewLine & vbNewLine & vbNewLine & resultlog, 800, 600, "Information Update ")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Allgemein), "Fehler beim Update" & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the keywords of every document that DRARALIO_ImportDokumente linked to a contract to
    ''' "&lt;contract kind&gt;;Erstimport;". There is no Try, so errors reach the caller.
    ''' </summary>
    Public Shared Sub DRARALIO_Schlagwoerter(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Dim sql As String = ""

        ' The contract id is read from character 7 of the "PMDoc-" key on: "PMDoc-123" gives 123
        ' and "PMDoc-12345" gives 12345.
        sql &= "select SUBSTRING(rkv_id,7,20),ver.Vertragsart,*" & vbNewLine
        sql &= " " & vbNewLine
        sql &= "from T_DOC_EXT " & vbNewLine
        ' The part of rkv_id after the PMDoc- prefix is compared with the integer AutoID, so the
        ' server converts the text to a number.
        sql &= " left join t_pm_doc doc on doc.AutoID =  SUBSTRING(rkv_id,7,20)" & vbNewLine
        sql &= "left join T_PM_VERTRAG ver on ver.VertragsID = doc.AutoID" & vbNewLine
        sql &= "where CategoryID=1360 and wid=11" & vbNewLine
        ' Only contracts created by DRARALIO_ImportDokumente, which marks them with creator 7777.
        sql &= "and doc.CRuid = 7777" & vbNewLine


        Dim dt As DataTable
        dt = ds.RunQuery(sql)
        For Each row As DataRow In dt.Rows
            ' A contract without a kind gives just ;Erstimport;, since SqlText turns NULL into ''.
            Dim sqldoc2 As String = "update t_doc_ext set schlagwoerter='" & SqlText(row("vertragsart")) & ";Erstimport;" & "'" & vbNewLine
            sqldoc2 &= "where docid=" & row("docid")
            ds.ExcecuteNonQuery(sqldoc2)
        Next


        MsgBox("Durch")
    End Sub

    ''' <summary>
    ''' Imports contracts from the staging table __VertragVonPlanon and marks them with creator -1.
    ''' Rows an earlier run marked this way are deleted first. Every staging row then becomes a
    ''' T_PM_DOC header under the fixed property 000001 plus a t_pm_vertrag row, with grantor and
    ''' contractor found by UID number.
    ''' </summary>
    Public Shared Sub VELDALIX_ImportDokumente(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try
            Dim ResultLog As String = ""
            Dim sql As String = ""


            Dim UpdateBenutzerID = -1
            ' The deletes use the -1 mark and run before BeginTransaction, so a later rollback
            ' does not bring the old rows back. The t_pm_vertrag delete needs the headers for its
            ' subquery, so it comes first.
            sql = "delete from t_pm_vertrag where vertragsID in (select autoid from t_pm_doc where cruid = " & UpdateBenutzerID & ")"
            ds.ExcecuteNonQuery(sql)

            sql = "delete from  t_pm_doc where cruid =" & UpdateBenutzerID
            ds.ExcecuteNonQuery(sql)

            Dim sqlExel As String = "select * from __VertragVonPlanon"
            Dim dtExel As DataTable
            dtExel = ds.RunQuery(sqlExel)
            ' The transaction covers only the inserts that follow.
            ds.BeginTransaction()

            For Each rowexel As DataRow In dtExel.Rows
                Dim liegID = "000001"
                Dim vertragsdokument As String = rowexel("vertragsdokument").ToString
                Dim vertragsdokument2 As String = rowexel("vertragsdokument2").ToString
                Dim auftraggeber As String = ""
                If Not IsDBNull(rowexel("auftraggeber")) Then
                    ' Only the first ten characters are used as the UID number; a shorter value
                    ' makes Substring throw, which rolls back the inserts.
                    auftraggeber = rowexel("auftraggeber").ToString().Substring(0, 10)
                End If

                Dim auftragnehmer As String = ""
                If Not IsDBNull(rowexel("auftragnehmer")) Then
                    auftragnehmer = rowexel("auftragnehmer").ToString().Substring(0, 10)
                End If
                Dim vertragsdatum As String = rowexel("vertragsdatum").ToString
                Dim ablaufdatum As String = rowexel("ablaufdatum").ToString
                Dim kuendigungsdatum As String = rowexel("kuendigungsdatum").ToString
                Dim betreff As String = rowexel("vertragstitel")
                Dim vertragsnummer As String = rowexel("vertragsnummer").ToString()


                Dim zustaendigeperson = rowexel("full_name").ToString
                Dim leistungsempfaenger = rowexel("rechnungsempfaenger").ToString
                Dim vertragsID = 0
                Dim geberID As Integer = 0
                Dim NehmerID As Integer = 0
                Dim MaxUser As Integer = UpdateBenutzerID


                ' auftraggeber starts as '', so it is never Nothing and the lookup always runs; an
                ' empty value searches for uidnummer ''. An unknown UID is logged and leaves the
                ' id at 0.
                If auftraggeber IsNot Nothing Then
                    Dim sql22 As String = "select * from t_firmenverwaltung where uidnummer='" & SqlText(auftraggeber) & "'"
                    Dim dt11 As DataTable
                    dt11 = ds.RunQuery(sql22)
                    If dt11.Rows.Count = 0 Then
                        ResultLog &= "Geber nicht vorhanden (" & auftraggeber & ")" & vbNewLine
                    Else
                        geberID = dt11.Rows(0)("autoid")
                    End If
                End If
                If auftragnehmer IsNot Nothing Then
                    Dim sql23 As String = "select * from t_firmenverwaltung where uidnummer='" & SqlText(auftragnehmer) & "'"
                    Dim dt22 As DataTable
                    dt22 = ds.RunQuery(sql23)
                    If dt22.Rows.Count = 0 Then
                        ResultLog &= "Nehmer nicht vorhanden (" & auftragnehmer & ")" & vbNewLine
                    Else
                        NehmerID = dt22.Rows(0)("autoid")
                    End If
                End If


                Dim imdoc As New TORTERIO.BLL.InsertUpateManager(ds, "t_pm_doc")

                imdoc.AddDataParameter("Typ", "Vertrag")
                imdoc.AddDataParameter("Bezeichnung", betreff)
                imdoc.AddDataParameter("NrExtern", vertragsnummer)
                imdoc.AddDataParameter("Bemerkung", zustaendigeperson)

                ' The dates come from ToString, which gives '' for DBNull, so the empty check is
                ' what skips them.
                If vertragsdatum IsNot Nothing AndAlso vertragsdatum <> String.Empty Then
                    imdoc.AddDataParameter("laufzeitvon", FMCommon.FromX8Date(vertragsdatum))
                End If

                If ablaufdatum IsNot Nothing AndAlso ablaufdatum <> String.Empty Then
                    imdoc.AddDataParameter("laufzeitbis", FMCommon.FromX8Date(ablaufdatum))
                End If

                imdoc.AddDataParameter("rkvid", liegID)

                imdoc.AddDataParameter("auftragnehmerID", NehmerID)
                imdoc.AddDataParameter("auftraggeberID", geberID)

                ' Creator -1 is the mark that the deletes at the start look for.
                imdoc.AddDataParameter("cruid", MaxUser)
                imdoc.AddDataParameter("crdat", Now)
                imdoc.PerformInsert()

                vertragsID = imdoc.SelectMaxId("AutoId")

                imdoc = New TORTERIO.BLL.InsertUpateManager(ds, "T_pm_vertrag")
                imdoc.AddDataParameter("vertragsid", vertragsID)
                imdoc.AddDataParameter("leistungsempfaenger", leistungsempfaenger)
                ' zustaendigePerson comes from erstelltVon, while the header's remark holds
                ' full_name.
                imdoc.AddDataParameter("zustaendigePerson", rowexel("erstelltVon").ToString)

                ' A cancellation date sets GekuendigtAm and the cancelled flag to 1; without one
                ' the flag is 0.
                If kuendigungsdatum IsNot Nothing AndAlso kuendigungsdatum <> String.Empty Then
                    imdoc.AddDataParameter("GekuendigtAm", FMCommon.FromX8Date(kuendigungsdatum))
                    imdoc.AddDataParameter("vertraggekuendigt", 1)
                Else
                    imdoc.AddDataParameter("vertraggekuendigt", 0)
                End If
                imdoc.PerformInsert()
                ResultLog &= "Vertrag angelegt (" & betreff & ")" & vbNewLine

            Next

            If ResultLog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(ResultLog & vbNewLine & vbNewLine & vbNewLine & vbNewLine & ResultLog, 800, 600, "Information Update ")
            End If

            ds.CommitTransaction()
            MsgBox("durch")
        Catch ex As Exception
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Allgemein), "Fehler beim Update" & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces housing allocations from the staging table __wohndat. Inside one transaction it
    ''' deletes the earlier allocation contracts under 001063-001. Every staging row then becomes a
    ''' T_PM_DOC header with a remark built from the room list, plus a t_pm_vertrag row of kind
    ''' Wohnungszuweisung. Tenant and owner are stored as companies, created when no company of that
    ''' name exists.
    ''' </summary>
    Public Shared Sub ImportDRARALIOWohnugszuweisungen(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Dim ResultLog As String = ""
        Try


            Dim sql As String = "select * from __wohndat"
            Dim dt As DataTable
            dt = ds.RunQuery(sql)
            ' The transaction starts before the delete, so a failure restores the old contracts as
            ' well.
            ds.BeginTransaction()

            Dim vertragsart = "Wohnungszuweisung"

            'Delete all vertrags
            sql = "declare @ids table (id int)" & vbNewLine
            sql &= "insert into @ids" & vbNewLine
            sql &= "select vertragsid from t_pm_vertrag v " & vbNewLine
            sql &= "inner join T_PM_DOC d on v.VertragsID = d.AutoID" & vbNewLine
            sql &= "where v.vertragsart = '" & vertragsart & "' and d.RKVID = '001063-001'" & vbNewLine & vbNewLine
            sql &= "delete from t_pm_vertrag where VertragsID in (select id from @ids)" & vbNewLine
            sql &= "delete from t_pm_doc where autoid in (select id from @ids)" & vbNewLine

            ds.ExcecuteNonQuery(sql)

            For Each row As DataRow In dt.Rows

                Dim VertragsID As Integer = 0
                ' The tenant text is surname and first name, then title and degree, then office,
                ' with comma-separated groups, as in 'S F, T A, O'. It is matched and stored as a
                ' company name.
                Dim Familienname = row("famname").ToString & " " & row("Vorname").ToString & ", " & row("amtstitel").ToString & " " & row("akad").ToString & ", " & row("dienstst").ToString
                Dim NehmerID = 0
                Dim Geber = row("eigentuem").ToString
                Dim GeberID = 0
                Dim Vertragsname = "Vertrag"
                ' The title joins postcode, place, street, floor, flat number, kind, category and
                ' name with underscores; empty fields leave consecutive underscores.
                Dim Bezeichnung = row("plz").ToString & "_" & row("ort").ToString & "_" & row("strasse").ToString & "_" & row("stock").ToString & "_" & row("wgnr").ToString & "_" & row("art").ToString & "_" & row("kategorie").ToString & "_" & row("bezeich").ToString

                Dim LaufzeitVon = row("VomDat").ToString
                Dim LaufzeitBis = row("bisdat").ToString
                Dim ID As String = "001063"
                Dim RKVID = ID & "-001"
                ' Creator 88888 marks these headers; the delete above selects by contract kind and
                ' RKVID instead.
                Dim BenutzerID = 88888
                Dim Bindungstext As String = " "
                Dim Aktenzeichen = row("aktenzahl").ToString

                ' Familienname and Geber are built from strings and are never Nothing, so both
                ' lookups always run, and an empty owner is looked up and created as a company
                ' with an empty name.
                If Familienname IsNot Nothing Then
                    Dim sql22 As String = "select * from t_firmenverwaltung where firma='" & SqlText(Familienname) & "'"
                    Dim dt11 As DataTable
                    dt11 = ds.RunQuery(sql22)
                    If dt11.Rows.Count = 0 Then
                        ' UpdateInsertFirma returns the new company's id, which is used as the
                        ' contractor.
                        NehmerID = FMFirmen.UpdateInsertFirma(ds, 0, 0, ID, "", Familienname, "", "", "", "", "", "", "", "autom. Anlagen von Vertrag/Mietzuweisung", "")
                        ResultLog &= "Nehmer wurde angelegt(" & Familienname & ")" & vbNewLine
                    Else
                        NehmerID = dt11.Rows(0)("autoid")
                    End If
                End If

                If Geber IsNot Nothing Then
                    Dim sql22 As String = "select * from t_firmenverwaltung where firma='" & SqlText(Geber) & "'"
                    Dim dt11 As DataTable
                    dt11 = ds.RunQuery(sql22)
                    If dt11.Rows.Count = 0 Then
                        GeberID = FMFirmen.UpdateInsertFirma(ds, 0, 0, ID, "", Geber, "", "", "", "", "", "", "", "autom. Anlagen von Vertrag/Mietzuweisung", "")
                        ResultLog &= "Geber wurde angelegt(" & Geber & ")" & vbNewLine
                    Else
                        GeberID = dt11.Rows(0)("autoid")
                    End If
                End If

                ' The remark lists each of rooms 1 to 14 that has a name, with its area when
                ' positive: name Küche and area 12 give 'Raum 01: Küche ;Fläche:12', and a NULL or
                ' 0 area leaves the text after 'Fläche:' empty.
                Dim linie As String = "--------------------------------------" & vbNewLine
                Bindungstext = "Raumaufteilung:" & vbNewLine & linie
                If row("Zimmer1").ToString <> String.Empty Then
                    ' AndAlso keeps the greater-than-zero test away from DBNull.
                    Bindungstext &= "Raum 01: " & row("Zimmer1") & " ;Fläche:" & If(Not IsDBNull(row("groesse1")) AndAlso row("groesse1") > 0, row("groesse1"), "") & vbNewLine
                End If
                If row("Zimmer2").ToString <> String.Empty Then
                    Bindungstext &= "Raum 02: " & row("Zimmer2") & " ;Fläche:" & If(Not IsDBNull(row("groesse2")) AndAlso row("groesse2") > 0, row("groesse2"), "") & vbNewLine
                End If
                If row("Zimmer3").ToString <> String.Empty Then
                    Bindungstext &= "Raum 03: " & row("Zimmer3") & " ;Fläche:" & If(Not IsDBNull(row("groesse3")) AndAlso row("groesse3") > 0, row("groesse3"), "") & vbNewLine
                End If
                If row("Zimmer4").ToString <> String.Empty Then
                    Bindungstext &= "Raum 04: " & row("Zimmer4") & " ;Fläche:" & If(Not IsDBNull(row("groesse4")) AndAlso row("groesse4") > 0, row("groesse4"), "") & vbNewLine
                End If
                If row("Zimmer5").ToString <> String.Empty Then
                    Bindungstext &= "Raum 05: " & row("Zimmer5") & " ;Fläche:" & If(Not IsDBNull(row("groesse5")) AndAlso row("groesse5") > 0, row("groesse5"), "") & vbNewLine
                End If
                If row("Zimmer6").ToString <> String.Empty Then
                    Bindungstext &= "Raum 06: " & row("Zimmer6") & " ;Fläche:" & If(Not IsDBNull(row("groesse6")) AndAlso row("groesse6") > 0, row("groesse6"), "") & vbNewLine
                End If
                If row("Zimmer7").ToString <> String.Empty Then
                    Bindungstext &= "Raum 07: " & row("Zimmer7") & " ;Fläche:" & If(Not IsDBNull(row("groesse7")) AndAlso row("groesse7") > 0, row("groesse7"), "") & vbNewLine
                End If
                If row("Zimmer8").ToString <> String.Empty Then
                    Bindungstext &= "Raum 08: " & row("Zimmer8") & " ;Fläche:" & If(Not IsDBNull(row("groesse8")) AndAlso row("groesse8") > 0, row("groesse8"), "") & vbNewLine
                End If
                If row("Zimmer9").ToString <> String.Empty Then
                    Bindungstext &= "Raum 09: " & row("Zimmer9") & " ;Fläche:" & If(Not IsDBNull(row("groesse9")) AndAlso row("groesse9") > 0, row("groesse9"), "") & vbNewLine
                End If
                If row("Zimmer10").ToString <> String.Empty Then
                    Bindungstext &= "Raum 10: " & row("Zimmer10") & " ;Fläche:" & If(Not IsDBNull(row("groesse10")) AndAlso row("groesse10") > 0, row("groesse10"), "") & vbNewLine
                End If
                If row("Zimmer11").ToString <> String.Empty Then
                    Bindungstext &= "Raum 11: " & row("Zimmer11") & " ;Fläche:" & If(Not IsDBNull(row("groesse11")) AndAlso row("groesse11") > 0, row("groesse11"), "") & vbNewLine
                End If
                If row("Zimmer12").ToString <> String.Empty Then
                    Bindungstext &= "Raum 12: " & row("Zimmer12") & " ;Fläche:" & If(Not IsDBNull(row("groesse12")) AndAlso row("groesse12") > 0, row("groesse12"), "") & vbNewLine
                End If
                If row("Zimmer13").ToString <> String.Empty Then
                    Bindungstext &= "Raum 13: " & row("Zimmer13") & " ;Fläche:" & If(Not IsDBNull(row("groesse13")) AndAlso row("groesse13") > 0, row("groesse13"), "") & vbNewLine
                End If
                If row("Zimmer14").ToString <> String.Empty Then
                    Bindungstext &= "Raum 14: " & row("Zimmer14") & " ;Fläche:" & If(Not IsDBNull(row("groesse14")) AndAlso row("groesse14") > 0, row("groesse14"), "") & vbNewLine
                End If

                ' After the rooms come the total area, the stock and remark fields, and a block
                ' about the previous tenant.
                Bindungstext &= "Gesamtfläche: " & row("gesamt").ToString & vbNewLine
                Bindungstext &= linie & vbNewLine


                Bindungstext &= "Zusatzinformation:" & vbNewLine

                Bindungstext &= row("whgbestand").ToString & "," & vbNewLine
                Bindungstext &= row("anmerkung").ToString & vbNewLine
                Bindungstext &= linie & vbNewLine


                Bindungstext &= "Vormieter:" & vbNewLine
                Bindungstext &= "Name: " & row("Vormieter") & vbNewLine
                Bindungstext &= "Dienststelle:" & row("vorm_dst") & vbNewLine
                Bindungstext &= "Vormalige Zuweisung Datum: :" & row("vomBisdat") & vbNewLine
                Bindungstext &= "Vormaliges Aktenzeichen:" & row("vorm_az") & vbNewLine


                Dim imAkten As New TORTERIO.BLL.InsertUpateManager(ds, "t_pm_doc")

                imAkten.AddDataParameter("Typ", Vertragsname)
                imAkten.AddDataParameter("Bezeichnung", Bezeichnung)
                ' The dates come from ToString, so DBNull gives '' and the column is left out.
                If LaufzeitVon IsNot Nothing AndAlso LaufzeitVon <> String.Empty Then
                    imAkten.AddDataParameter("laufzeitvon", FMCommon.FromX8Date(LaufzeitVon))
                End If

                If LaufzeitBis IsNot Nothing AndAlso LaufzeitBis <> String.Empty Then
                    imAkten.AddDataParameter("laufzeitbis", FMCommon.FromX8Date(LaufzeitBis))
                End If

                imAkten.AddDataParameter("rkvid", RKVID)
                imAkten.AddDataParameter("auftragnehmerID", NehmerID)
                imAkten.AddDataParameter("auftraggeberID", GeberID)
                imAkten.AddDataParameter("bemerkung", Bindungstext)


                imAkten.AddDataParameter("cruid", BenutzerID)
                imAkten.AddDataParameter("crdat", Now)
                imAkten.PerformInsert()

                VertragsID = imAkten.SelectMaxId("AutoId")

                imAkten = New TORTERIO.BLL.InsertUpateManager(ds, "T_pm_vertrag")
                imAkten.AddDataParameter("vertragsid", VertragsID)

                ' Kind Wohnungszuweisung together with RKVID 001063-001 is what the delete at the
                ' start matches, so a rerun replaces these contracts.
                imAkten.AddDataParameter("vertragsart", vertragsart)


                imAkten.AddDataParameter("az", Aktenzeichen)
                imAkten.PerformInsert()


                ResultLog &= "Vertrag angelegt (" & Bezeichnung & ")" & vbNewLine
            Next


            If ResultLog <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(ResultLog, 800, 600, "Information Update ")
            End If

            ' The commit comes only after every row; an exception rolls back the delete and all
            ' inserts.
            ds.CommitTransaction()
            MsgBox("durch")

        Catch ex As Exception
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Prozessdokumente), "Fehler beim Import " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
End Class
