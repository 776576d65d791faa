' Batch jobs that load files into the document store and build an asset hierarchy from a staging
' table. Dokumentenmanagement's import routines each build a BLL.Documents.Document per file or
' database row and hand it to DocumentHelper.AddDocument. DokumenteGroesse only reports file
' sizes, and DokumenteGewerkid216PVA writes ixdoc and t_doc_ext rows directly inside one
' transaction. Anlagenmanagement runs ImportAnlagenSOLVALIX, then ImportAnlage, which calls
' HIDExits for each level and InsertAnlagenLiegenschaft for each new node. Errors go to
' LogHandler.ShowError, and results appear in FMCommon.ShowMeldungsFenster.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib

Public Class Dokumentenmanagement

    ''' <summary>
    ''' Collects one line per missing file during DokumtenToDatabase. It is reset at the start of
    ''' each run, and because it is shared it keeps the last run's text until then.
    ''' </summary>
    Public Shared tLog As String = ""
    Public Shared Sub DokumtenToDatabase(ds As XMLStructure.TORTERIODataSource, plugin As PlugInManager)
        Try
            ' Any answer other than Yes ends the routine before the log is cleared or anything is
            ' read.
            If MsgBox("Wollen Sie die Dokumente wirklich in die Datenbank übernehmen", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
            tLog = ""
            ' The join supplies both the file location (path, name, ext) and the metadata that
            ' UploadDokument reads (categoryid, wid, RKV_ID, bezeichnung, AZ). In SQL, rows whose
            ' Categories is NULL also fail the NOT IN test and are left out.
            Dim sql As String = "select * from ixdoc inner join t_doc_ext ext on ext.DocID = ixdoc.id" & vbNewLine
            sql += "where Categories not in ('Mietflmgmt')" & vbNewLine

            Dim dt As DataTable = ds.RunQuery(sql)
            For Each dr As DataRow In dt.Rows
                ' Builds path\name.ext: path "D:\docs", name "plan" and ext "pdf" give
                ' D:\docs\plan.pdf, the same file UploadDokument later sets as SourceFile.
                Dim file As String = IO.Path.Combine(dr("path"), dr("name").ToString & "." & dr("ext").ToString)
                If IO.File.Exists(file) Then
                    ' UploadDokument catches its own exceptions and shows them, so one failing row
                    ' does not stop the loop.
                    UploadDokument(dr, plugin, ds)
                Else
                    tLog &= "Bild nicht vorhanden Docid=" & dr("docid") & " Pfad:" & file & vbNewLine
                End If
            Next
            ' The log window opens even when every file was found and tLog is empty.
            TORTERIO.BLL.FMCommon.ShowMeldungsFenster(tLog, 800, 600, "Information Dokumente")
            MsgBox("Import erfolgreich", MsgBoxStyle.Information)
        Catch ex As Exception
            ' An exception from the query or the loop ends the run, and documents already uploaded
            ' remain.
            LogHandler.ShowError(GetType(Dokumentenmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    Public Shared Sub DokumenteUnterschriften(ds As XMLStructure.TORTERIODataSource, plugin As PlugInManager)
        Try
            Dim msg As String = ""
            ' Reads the folder from the property, falling back to the given default. GetFiles
            ' returns files of every extension, from the top level only.
            Dim files As String() = IO.Directory.GetFiles(TORTERIO.PropertyService.[Get](Of String)("RKVView.AFB.SignatureFolder", "C:\temp\Unterschriften"))
            For Each datei In files
                ' The file name without extension becomes the document key and is passed to
                ' PNRs2Names with ";" as separator, so "123.png" gives key "123".
                Dim bez = IO.Path.GetFileNameWithoutExtension(datei)

                Dim doc As New BLL.Documents.Document()
                doc.Category = 2070
                doc.Word = GarlaRenWord.Standard
                doc.Key = bez
                doc.KeyType = BLL.Documents.DocumentHelper.DocumentKeyType.Undefiniert
                doc.SourceFile = datei
                doc.Bezeichnung = "Unterschrift für " & BLL.FMPerson.PNRs2Names(ds, bez, ";")
                doc.Kurzinfo = ""
                doc.Aktenzeichnung = doc.Bezeichnung
                doc.DataType = BLL.Documents.DocumentHelper.DocumentDataType.RKVDocBin
                ' The file is uploaded under the current user's id.
                BLL.Documents.DocumentHelper.AddDocument(doc, ds, plugin, plugin.SecurityProvider.CurrentUser.ID)
                msg &= (doc.Bezeichnung & " hinzugefügt (" & bez & ")" & vbNewLine)
            Next

            ' msg stays empty when the folder has no files, and then no dialog appears.
            If msg <> String.Empty Then
                MsgBox("Import erfolgreich", MsgBoxStyle.Information)
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(msg, 800, 600, "Übernahme")
            End If
        Catch ex As Exception
            ' An exception on any file ends the loop, and files added before it stay in the store.
            LogHandler.ShowError(GetType(Dokumentenmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub


    Public Shared Sub DokumenteKunstgueterImport(ds As XMLStructure.TORTERIODataSource, plugin As PlugInManager)
        Try
            Dim msg As String = ""
            Dim sqlD As String
            ' The folder is read before anything is deleted: an empty property value or a missing
            ' folder makes Directory.GetFiles throw, and the earlier documents stay.
            Dim files As String() = IO.Directory.GetFiles(TORTERIO.PropertyService.[Get](Of String)("RKVView.Kunstmanagement.ImagePath", ""))
            ' The order matters: t_doc_bin and ixDoc are cleared through a subquery on t_doc_ext,
            ' so t_doc_ext must be deleted last or the subqueries would find nothing.
            sqlD = " delete from t_doc_bin where DocId in (select docid from t_doc_ext where CategoryID=2075 and wid=1)"
            ds.ExcecuteNonQuery(sqlD)
            sqlD = "delete from ixDoc where Id in (select docid from t_doc_ext where CategoryID=2075 and wid=1)"
            ds.ExcecuteNonQuery(sqlD)
            sqlD = "delete from t_doc_ext where  CategoryID=2075 and wid=1"
            ds.ExcecuteNonQuery(sqlD)


            For Each datei In files
                ' A file that fails is skipped and listed with its error.
                Try

                    Dim bez = IO.Path.GetFileNameWithoutExtension(datei)

                    Dim doc As New BLL.Documents.Document()
                    doc.Category = 2075
                    doc.Word = GarlaRenWord.Standard
                    doc.Key = bez
                    doc.KeyType = BLL.Documents.DocumentHelper.DocumentKeyType.Undefiniert
                    doc.SourceFile = datei
                    ' The file name is taken as the inventory number: "4711.jpg" becomes
                    ' "Inventarnummer: 4711".
                    doc.Bezeichnung = "Inventarnummer: " & bez
                    doc.Kurzinfo = ""
                    doc.Aktenzeichnung = doc.Bezeichnung
                    doc.DataType = BLL.Documents.DocumentHelper.DocumentDataType.RKVDocBin
                    BLL.Documents.DocumentHelper.AddDocument(doc, ds, plugin, plugin.SecurityProvider.CurrentUser.ID)
                    msg &= (doc.Bezeichnung & " hinzugefügt (" & bez & ")" & vbNewLine)
                Catch ex As Exception
                    msg &= "Fehler bei " & datei & ": " & ex.Message & vbNewLine
                End Try
            Next

            ' msg holds both added files and per-file errors, so the window lists both.
            If msg <> String.Empty Then
                MsgBox("Import erfolgreich", MsgBoxStyle.Information)
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(msg, 800, 600, "Übernahme")
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(Dokumentenmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds up the on-disk size of every file referenced by the t_doc_ext/ixdoc join and lists each
    ''' file.
    ''' </summary>
    Public Shared Sub DokumenteGroesse(ds As XMLStructure.TORTERIODataSource, plugin As PlugInManager)
        Try
            Dim msg As String = ""
            Dim sqlD As String
            sqlD = "select * from t_doc_ext ext " &
                " inner join ixdoc on ixdoc.id=ext.docid"
            Dim dt As DataTable = ds.RunQuery(sqlD)
            Dim gesamt As Double = 0
            For Each dr As DataRow In dt.Rows
                ' The file name here comes from the label column, whereas DokumtenToDatabase uses
                ' name.
                Dim datei = IO.Path.Combine(dr("path"), dr("label") & "." & dr("ext").ToString)
                If (IO.File.Exists(datei)) Then
                    Dim fl As IO.FileInfo = New IO.FileInfo(datei)
                    ' Converts bytes to decimal megabytes, so 2,500,000 bytes count as 2.5 MB.
                    ' Referenced files that do not exist are skipped silently.
                    gesamt += fl.Length / 1000 / 1000
                    msg += datei & " (" & fl.Length / 1000 / 1000 & " MB)" & vbNewLine
                End If
            Next
            ' The total line is always appended, so msg is never empty and the window always
            ' opens.
            msg += "Dateigröße gesammt: " & gesamt & " MB"
            If msg <> String.Empty Then
                MsgBox("Ausgabe erfolgreich", MsgBoxStyle.Information)
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(msg, 800, 800, "Übernahme")
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(Dokumentenmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps one row of the ixdoc/t_doc_ext join to a Document. The row must contain categoryid,
    ''' wid, RKV_ID, path, name, ext, bezeichnung and AZ, and a DBNull in categoryid, wid or RKV_ID
    ''' makes the conversion throw.
    ''' </summary>
    Public Shared Sub UploadDokument(dr As DataRow, plugin As PlugInManager, ds As TORTERIODataSource)
        Try
            Dim doc As New BLL.Documents.Document()
            doc.Category = CInt(dr("categoryid"))
            doc.Word = CInt(dr("wid"))
            doc.Key = CStr(dr("RKV_ID"))
            doc.KeyType = BLL.Documents.DocumentHelper.DocumentKeyType.Undefiniert
            doc.SourceFile = IO.Path.Combine(dr("path"), dr("name") & "." & dr("ext"))
            doc.Bezeichnung = dr("bezeichnung")
            doc.Kurzinfo = ""
            doc.Aktenzeichnung = dr("AZ")
            doc.DataType = BLL.Documents.DocumentHelper.DocumentDataType.RKVDocBin
            ' The user id and the manager passed to AddDocument both come from
            ' PlugInManager.Instance.
            Dim userID = PlugInManager.Instance.SecurityProvider.CurrentUser.ID
            BLL.Documents.DocumentHelper.AddDocument(doc, ds, PlugInManager.Instance, userID)
        Catch ex As Exception
            ' The error is shown and swallowed here, so DokumtenToDatabase goes on with the next
            ' row.
            LogHandler.ShowError(GetType(Dokumentenmanagement), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Creates a door-sign document entry (an ixdoc row plus its t_doc_ext row) for each open
    ''' trade-216 point item that has none yet.
    ''' </summary>
    Public Shared Sub DokumenteGewerkid216PVA(ds As XMLStructure.TORTERIODataSource, plugin As PlugInManager)
        Try
            Dim msg As String = ""
            Dim sql As String

            ' All inserts belong to one transaction, so the rollback in the catch undoes the whole
            ' run.
            ds.BeginTransaction()


            ' Picks items with no end_date and gewerk_id 216 whose rkv_id + "_216" (R100 gives
            ' R100_216) is not yet an rkvid of a Tuerschilder document. Items done earlier are
            ' therefore skipped when the routine runs again.
            sql = "select  * from t_items_point where end_date is null and gewerk_id=216 and rkv_id + '_216' not in (select rkvid from ixdoc where words = 'Tuerschilder')"
            Dim dt As DataTable = ds.RunQuery(sql)
            ' Only the folder, label and extension are recorded, and no file is read or checked.
            ' The sign is expected at Ordner\<rkv_id>_216.pdf.
            Dim Ordner = "\\fileserver.example\cafm\Pläne\Belegungsplaene\Beschilderung\BESCHILDERUNG_PDF"
            Dim docCategory = 2080
            Dim wid = 10
            Dim categorieText = "Türschilder Dokumente"
            Dim words = "Tuerschilder"

            Dim sTuerschildName As String = ""
            Dim schlagwoerter = "Beschilderung autom.Import;"

            ' Starts msg with the row count, so msg is never empty and the window opens even when
            ' nothing was created.
            msg += "Anzahl:" & dt.Rows.Count

            For Each dr As DataRow In dt.Rows

                'Daten in die ixdoc eintragen

                sTuerschildName = dr("rkv_id").ToString + "_216"
                Dim im As New TORTERIO.BLL.InsertUpateManager(ds, "ixdoc")
                im.AddDataParameter("rkv", "RKV")
                im.AddDataParameter("rkvid", sTuerschildName)
                im.AddDataParameter("Name", "Beschilderung")
                im.AddDataParameter("Label", sTuerschildName)
                im.AddDataParameter("Tooltip", sTuerschildName)
                im.AddDataParameter("Path", Ordner)
                im.AddDataParameter("Ext", "pdf")
                im.AddDataParameter("Type", "A")
                im.AddDataParameter("Words", words)
                im.AddDataParameter("Categories", categorieText)
                im.AddDataParameter("uid", "0")
                im.AddDataParameter("CRUID", "88888")
                im.AddDataParameter("CRDAT", Now)
                im.PerformInsert()
                ' Reads back the id of the ixdoc row just inserted as the table's highest id, and
                ' that id links the t_doc_ext row written next.
                Dim docID = TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(ds, "ixdoc", "id")

                'In die T_Doc_Ext eintragen
                Dim im2 As New TORTERIO.BLL.InsertUpateManager(ds, "t_doc_Ext")
                im2.AddDataParameter("categoryID", docCategory)
                im2.AddDataParameter("Wid", wid)
                im2.AddDataParameter("rkv_id", sTuerschildName)
                im2.AddDataParameter("docid", docID)
                im2.AddDataParameter("bezeichnung", sTuerschildName)
                im2.AddDataParameter("Schlagwoerter", schlagwoerter)
                im2.PerformInsert()
            Next

            ' The commit happens only after every selected item has both rows.
            ds.CommitTransaction()

            If msg <> String.Empty Then
                MsgBox("Anlegen erfolgreich", MsgBoxStyle.Information)
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(msg, 800, 800, "Übernahme")
            End If

        Catch ex As Exception
            ' Rolls back before the error dialog, so no partial set of rows remains.
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Dokumentenmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

End Class

''' <summary>
''' Builds the SOLVALIX site and asset hierarchy in PIDX from a staging table, with one property row
''' per created node.
''' </summary>
Public Class Anlagenmanagement
    ''' <summary>
    ''' The staging table's gebaeude, gesteinh and OrgID columns form the three levels, and Ort,
    ''' textGesteinh and orgtext give their names.
    ''' </summary>
    Public Shared Sub ImportAnlagenSOLVALIX(ds As XMLStructure.TORTERIODataSource)
        'diese funktion ist zu langsam daher eigene Sub auf Benutzerrolle geschrieben
        Try
            Dim sql As String = "select * from ImportSOLVALIX"
            Dim dt As DataTable = ds.RunQuery(sql)

            ' The two lists pair by position: ID column i supplies hierarchy level i and text
            ' column i supplies that level's NAME.
            ImportAnlage(ds, dt, "gebaeude;gesteinh;OrgID", "Ort;textGesteinh;orgtext")

        Catch ex As Exception
            LogHandler.ShowError(GetType(Anlagenmanagement), "Fehler beim Schreiben der Anlagen " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Public Shared Sub ImportAnlage(ds As XMLStructure.TORTERIODataSource, dt As DataTable,
                                   TreeListe As String, TreeListeText As String)

        Try

            ' A text list shorter than the ID list makes ListeText(element) throw, and the catch
            ' then stops the import.
            Dim ListeID = TreeListe.Split(";")
            Dim ListeText = TreeListeText.Split(";")

            ' 510 is written as cruid and chuid on every inserted node, and the delete below uses
            ' it to select the rows to clear.
            Dim Mandant As Integer = 510
            Dim typeUID = "c1fb5eb7-2c7d-4c57-8171-9e9bbe01359a"
            Dim sql As String = ""
            Dim cnt As Integer = 0
            Dim puid As String = ""
            ' Clears the previous import first: PIDX rows with intend above 0 and chuid 510 (the
            ' intend-0 root stays) and the whole property table.
            sql = "delete from TORTERIO_dox.PIDX where intend>0 and chuid=" & Mandant
            ds.ExcecuteNonQuery(sql)
            sql = "delete from TORTERIO_DOX.OT_ANLAGEN_LIEGENSCHAFTEN"
            ds.ExcecuteNonQuery(sql)


            For Each dr As DataRow In dt.Rows


                Dim ind As Integer = 1
                ' Every path starts at the SOLVALIX root, which is not inserted here, so the first
                ' added level gets intend 1.
                Dim phid = "SOLVALIX"
                ' Builds the hierarchy path one level per column. With gebaeude "A1", gesteinh "7"
                ' and OrgID "42", this gives SOLVALIX-A1 (intend 1), SOLVALIX-A1-7 (intend 2) and
                ' SOLVALIX-A1-7-42 (intend 3). Levels shared by several staging rows are inserted
                ' only once.
                For element = 0 To ListeID.Length - 1
                    phid &= "-" & dr(ListeID(element))
                    If HIDExits(ds, phid) = False Then
                        ' The same new GUID is the uid of the PIDX node and of its property row.
                        puid = System.Guid.NewGuid.ToString
                        sql = "insert into TORTERIO_dox.PIDX (uid,hid,hid_typeid,STATE,CHILDS,INTEND,NAME,cruid,crdat,chuid,chdat,TYPE_UID)" & vbNewLine
                        ' Single quotes in hid and name are doubled so they stay inside the SQL
                        ' string literals.
                        sql &= "values  ('" & puid & "','" & Replace(phid, "'", "''") & "',1,10,1," & ind & ",'" & Replace(dr(ListeText(element)).ToString, "'", "''") & "'," & Mandant & ",getdate()," & Mandant & ",getdate(),'" & typeUID & "')" & vbNewLine
                        ds.ExcecuteNonQuery(sql)
                        ' Each new node, at any level, gets a property row filled from the staging
                        ' row that created it. A shared upper level therefore carries the data of
                        ' the first staging row that reached it.
                        InsertAnlagenLiegenschaft(ds, dr, puid, phid)
                    End If
                    ' ind increases on every level whether or not it was inserted, so intend
                    ' always equals the depth.
                    ind += 1
                Next
                cnt += 1
            Next

            MsgBox("import durch")
        Catch ex As Exception
            ' An exception here ends the remaining rows, and nodes written before it stay.
            LogHandler.ShowError(GetType(Anlagenmanagement), "Fehler beim Schreiben der Anlage " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the staging row's columns into the property row keyed by the node's uid and hid. A
    ''' missing column throws, the error is shown, and the PIDX node is left without a property row.
    ''' </summary>
    Public Shared Sub InsertAnlagenLiegenschaft(ds As XMLStructure.TORTERIODataSource, dr As DataRow,
                                                tuid As String, thid As String)
        Try
            Dim im As New BLL.InsertUpateManager(ds, "TORTERIO_DOX.OT_ANLAGEN_LIEGENSCHAFTEN")
            im.AddDataParameter("uid", tuid)
            im.AddDataParameter("HID", thid)
            im.AddDataParameter("OrgID", dr("OrgID"))
            im.AddDataParameter("OrgText", dr("OrgText"))
            im.AddDataParameter("Gesteinh", dr("Gesteinh"))
            im.AddDataParameter("TextGesteinh", dr("TextGesteinh"))
            im.AddDataParameter("OrgKost", dr("OrgKost"))
            im.AddDataParameter("Gebaeude", dr("Gebaeude"))
            im.AddDataParameter("PLZ", dr("PLZ"))
            im.AddDataParameter("Ort", dr("Ort"))
            im.AddDataParameter("Strasse", dr("Strasse"))
            im.AddDataParameter("Adresszusatz", dr("Adresszusatz"))
            im.AddDataParameter("Mkl18", dr("Mkl18"))
            im.AddDataParameter("Mgr18", dr("Mgr18"))
            im.AddDataParameter("Wkl18", dr("Wkl18"))
            im.AddDataParameter("Wgr18", dr("Wgr18"))
            im.AddDataParameter("APges", dr("APges"))
            im.AddDataParameter("APBuero", dr("APBuero"))
            im.AddDataParameter("APBueroN", dr("APBueroN"))
            im.AddDataParameter("APSonst", dr("APSonst"))
            im.AddDataParameter("APSonstN", dr("APSonstN"))
            im.AddDataParameter("PraevGS", dr("PraevGS"))
            im.AddDataParameter("PraevSFK", dr("PraevSFK"))
            im.AddDataParameter("PraevAM", dr("PraevAM"))
            im.AddDataParameter("SFKPro", dr("SFKPro"))
            im.AddDataParameter("AMPro", dr("AMPro"))
            im.AddDataParameter("APSYPro", dr("APSYPro"))
            im.AddDataParameter("ParagraphPerson", dr("ParagraphPerson"))
            im.AddDataParameter("SVP", dr("SVP"))
            im.AddDataParameter("Bemerkungen", dr("Bemerkungen"))
            im.AddDataParameter("OE", dr("OE"))
            im.PerformInsert()
        Catch ex As Exception
            LogHandler.ShowError(GetType(Anlagenmanagement), "Fehler beim Insert der Anlagen " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when any PIDX row has this hid, regardless of chuid. After a query error it
    ''' returns False, so the caller goes on to insert the node.
    ''' </summary>
    Public Shared Function HIDExits(ds As XMLStructure.TORTERIODataSource,
                             HID As String) As Boolean
        Try
            Dim sIDS = "select * from torterio_dox.pidx where hid='" + Replace(HID, "'", "''") + "'"
            Dim dt As DataTable = ds.RunQuery(sIDS)
            If dt.Rows.Count = 0 Then
                Return False
            End If
            ' Assigning the function name sets the return value for when the Try block ends.
            HIDExits = True
        Catch ex As Exception
            LogHandler.ShowError(GetType(Anlagenmanagement), " " & vbNewLine & ex.Message, ex)
            Return False
        End Try
    End Function
End Class
