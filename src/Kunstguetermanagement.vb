' Imports a folder of exported records as art inventory entries, each with its attached files
' stored as documents. CheckImportData asks for a root folder and builds one AlsarenKunstgut per
' subfolder by parsing that subfolder's metadata.xml. After the user confirms, the background
' worker writes the records one at a time and updates the progress bar as it goes. The data source
' and progress bar are kept in fields because the worker's event handlers need them. When the run
' ends, any error is shown, followed by a completion message.
Imports System.ComponentModel
Imports TORTERIO.XMLStructure
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.IO
Imports System.Windows
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL
Imports TORTERIO.BLL.Documents

Public Class Kunstguetermanagement

    ''' <summary>
    ''' The same worker is used for every import. If CheckImportData is called again while a run is
    ''' still busy, RunWorkerAsync throws InvalidOperationException.
    ''' </summary>
    Dim WithEvents backgroundworker As New BackgroundWorker
    Dim ProgressBar As ProgressBar
    ''' <summary>
    ''' The data source is set in CheckImportData and read by DoWork on the worker thread, so it
    ''' must be assigned before RunWorkerAsync starts.
    ''' </summary>
    Dim m_ds As TORTERIODataSource

    ''' <summary>
    ''' Cancelling the folder dialog or answering No ends the method without writing anything. A Yes
    ''' answer starts the import asynchronously and returns at once.
    ''' </summary>
    Public Sub CheckImportData(ds As TORTERIODataSource, progbar As ProgressBar)
        Dim cofd As New CommonOpenFileDialog() With {.IsFolderPicker = True}
        ProgressBar = progbar
        m_ds = ds
        If cofd.ShowDialog() = CommonFileDialogResult.Ok Then
            Dim path = cofd.FileName
            ' The query is lazy, so evaluating list.Count in the prompt parses every subfolder's
            ' metadata.xml on the UI thread before the question appears.
            Dim list As IEnumerable(Of AlsarenKunstgut) = GetKunstgueter(path)

            Dim result = MessageBox.Show($"{list.Count} Datensätze gefunden. Importieren?", "Import", MessageBoxButton.YesNo)
            If result = MessageBoxResult.Yes Then
                backgroundworker.WorkerReportsProgress = True
                ' The list is wrapped in an anonymous object, and DoWork reads it back through
                ' late binding of its list member.
                backgroundworker.RunWorkerAsync(New With {.list = list})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each immediate subfolder of the chosen path becomes one record. Files lying directly in the
    ''' chosen folder are not read.
    ''' </summary>
    Private Function GetKunstgueter(path As String) As IEnumerable(Of AlsarenKunstgut)

        Return Directory.GetDirectories(path).Select(AddressOf ReadKunstgut)

    End Function

    Private Function ReadKunstgut(path As String) As AlsarenKunstgut
        ' Only files directly in the record folder are taken, and the comparison with metadata.xml
        ' is an exact, case-sensitive name match.
        Dim attachments = Directory.GetFiles(path).Where(Function(filename) IO.Path.GetFileName(filename) <> "metadata.xml")

        Return New AlsarenKunstgut(path) With {.Attachments = attachments}
    End Function

    Private Sub backgroundworker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundworker.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        Dim currcount = 0
        ' ToList evaluates the lazy query again on the worker thread, which builds fresh objects
        ' and fixes the count used for progress.
        Dim lst = DirectCast(e.Argument.list, IEnumerable(Of AlsarenKunstgut)).ToList()
        For Each el In lst
            el.WriteToDB(m_ds)
            currcount += 1
            ' The percentage is a Double converted to Integer. For example, with 3 records the
            ' second one gives 2 / 3 * 100 = 66.67, reported as 67. An empty list reports nothing.
            worker.ReportProgress(currcount / lst.Count * 100, New With {.current = currcount, .total = lst.Count})
        Next
    End Sub

    ''' <summary>
    ''' This handler runs on the thread that started the worker, which is why it can set the
    ''' progress bar directly.
    ''' </summary>
    Private Sub backgroundworker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles backgroundworker.ProgressChanged
        ProgressBar.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' An exception thrown by WriteToDB stops the loop, so records after the failing one are not
    ''' written. The completion message is shown in every case.
    ''' </summary>
    Private Sub backgroundworker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundworker.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString())
        End If
        MessageBox.Show("Fertig")
    End Sub

    ''' <summary>
    ''' Holds one record parsed from a folder's metadata.xml, with property names matching the item
    ''' names in that file.
    ''' </summary>
    Private Class AlsarenKunstgut
        Public Property ID As String
        Public Property Firma As String
        Public Property Thema As String
        Public Property Nummer As String
        Public Property Gültigkeit As String
        Public Property Editoren As String
        Public Property Leser As String
        Public Property Autor As String
        Public Property ZusätzlicheAutoren As String
        Public Property Zugriff As String
        Public Property Datum As Date?
        Public Property Ablaufdatum As Date?
        Public Property Loeschdatum As Date?
        Public Property FreigabeDurch As String
        Public Property Inhalt As String
        Public Property Abgelaufen As String
        Public Property FreigabeAm As Date?
        Public Property FreigabeVon As String
        Public Property Historie As String
        Public Property Category1 As String
        Public Property Category2 As String
        Public Property Category3 As String
        Public Property LetzteÄnderungAm As Date?
        Public Property Attachments As IEnumerable(Of String)

        Public Sub New(path As String)
            ID = IO.Path.GetFileName(path)
            Dim xdoc = XDocument.Load(IO.Path.Combine(path, "metadata.xml"))
            ' Every lookup below is qualified with the root element's default namespace. A file
            ' whose root is not note makes Notes Nothing, and the next line then fails.
            Dim ns = xdoc.Elements.FirstOrDefault.GetDefaultNamespace
            Dim Notes = xdoc.Element(ns + "note")
            Dim inputs As IEnumerable(Of XElement) = Notes.Elements(ns + "item")
            Dim noteinfo = Notes.Element(ns + "noteinfo").Attribute("noteid")

            For Each el In inputs
                Dim strValue = ""
                Dim dtValue As Date? = Nothing
                ' The first child element decides how the item is read. Text and html children are
                ' joined line by line, a date list keeps only its first value, and any other kind
                ' leaves the string empty and the date Nothing. An item with no child elements
                ' throws here.
                Select Case el.Elements.First.Name
                    Case ns + "textlist"
                        strValue = String.Join(vbCrLf, el.Elements.Select(Function(el2) el2.Value))
                    Case ns + "html"
                        strValue = String.Join(vbCrLf, el.Elements.Select(Function(el2) el2.Value))
                    Case ns + "datetimelist"
                        Dim strVal = el.Elements.First.Value
                        If String.IsNullOrEmpty(strVal) Then
                            dtValue = Nothing
                        Else
                            Dim dt = Date.MinValue
                            ' An unparseable date leaves the value empty.
                            If Date.TryParse(strVal, Globalization.CultureInfo.CreateSpecificCulture("de-at"), Nothing, dt) Then dtValue = dt
                        End If
                    Case Else

                End Select
                ' Items with unknown names are ignored. Date properties receive only dtValue, so a
                ' date item of another kind ends up as Nothing.
                Select Case el.Attribute("name").Value
                    Case "Firma"
                        Me.Firma = strValue
                    Case "Thema"
                        Try
                            ' The text is split at its last quote character. For example, "Mona"
                            ' 123 has its last quote at index 5, giving Thema Mona and Nummer 123.
                            Dim p = strValue.Substring(0, strValue.LastIndexOf("""")).Trim(""""c)
                            Dim n = strValue.Substring(strValue.LastIndexOf("""") + 1).Trim()
                            Me.Thema = p
                            Me.Nummer = n
                        Catch e As Exception
                            Me.Thema = strValue
                            Me.Nummer = Guid.NewGuid.ToString
                        End Try


                    Case "Gültigkeit"
                        Me.Gültigkeit = strValue
                    Case "Editoren"
                        Me.Editoren = strValue
                    Case "Leser"
                        Me.Leser = strValue
                    Case "Autor"
                        Me.Autor = strValue
                    Case "Zusätzliche Autoren"
                        Me.ZusätzlicheAutoren = strValue
                    Case "Zugriff"
                        Me.Zugriff = strValue
                    Case "Datum"
                        Me.Datum = dtValue
                    Case "Ablaufdatum"
                        Me.Ablaufdatum = dtValue
                    Case "Loeschdatum"
                        Me.Loeschdatum = dtValue
                    Case "Freigabe durch"
                        Me.FreigabeDurch = strValue
                    Case "Inhalt"
                        ' Inhalt is the only field rewritten with file data, so the stored HTML
                        ' carries its images inline.
                        Me.Inhalt = GetHTMLWithInsertedImages(strValue, path)
                    Case "Abgelaufen"
                        Me.Abgelaufen = strValue
                    Case "Freigabe am"
                        Me.FreigabeAm = dtValue
                    Case "Freigabe von"
                        Me.FreigabeVon = strValue
                    Case "Historie"
                        Me.Historie = strValue
                    Case "Category1"
                        Me.Category1 = strValue
                    Case "Category2"
                        Me.Category2 = strValue
                    Case "Category3"
                        Me.Category3 = strValue
                    Case "Letzte Änderung am"
                        Me.LetzteÄnderungAm = dtValue
                    Case Else

                End Select
            Next
        End Sub

        ''' <summary>
        ''' Scans every file in the record folder, including metadata.xml, and replaces only exact
        ''' src="name" references. Other quoting styles or relative paths stay unchanged.
        ''' </summary>
        Private Function GetHTMLWithInsertedImages(html As String, path As String) As String
            Dim attachments = Directory.GetFiles(path)
            For Each attachment In attachments
                Dim fileName = IO.Path.GetFileName(attachment)
                If html.Contains($"src=""{fileName}""") Then
                    Dim bytes = File.ReadAllBytes(attachment)
                    Dim base64File = Convert.ToBase64String(bytes)
                    Dim extension = IO.Path.GetExtension(attachment).Trim("."c)
                    ' For example, src="a.png" becomes src="data:image/png;base64, " followed by
                    ' the file's Base64 content.
                    Dim b64Datetype = $"src=""data:image/{extension};base64, {base64File}"""
                    html = html.Replace($"src=""{fileName}""", b64Datetype)
                End If
            Next
            Return html
        End Function

        ''' <summary>
        ''' The inventory row is written first, then the attachments, which are linked to it through
        ''' Nummer.
        ''' </summary>
        Public Sub WriteToDB(ds As TORTERIODataSource)
            WriteKunstData(ds)
            WriteAttachments(ds)
        End Sub

        Public Sub WriteKunstData(ds As TORTERIODataSource)
            Dim ium As New TORTERIO.BLL.InsertUpateManager(ds, "T_KU_INVENTAR")

            ium.AddDataParameter("serialnr", ID)
            ium.AddDataParameter("bezeichnung", Thema)
            ium.AddDataParameter("inventarnr", Nummer)
            ' A Nothing date formats as an empty string through interpolation.
            ium.AddDataParameter("DatumAktivierung", $"{Datum:dd.MM.yyyy}")
            ium.AddDataParameter("bemerkung", Inhalt)
            ium.AddDataParameter("kuenstler", Category1)
            ium.AddDataParameter("anlage", Category2)

            ium.PerformInsert()
        End Sub
        Public Sub WriteAttachments(ds As TORTERIODataSource)
            For Each file In Attachments
                Dim extension = Path.GetExtension(file).ToLower
                ' The extension is lowercased, so .JPG also counts as a picture. Any other
                ' extension, or a file with none, is stored as a general document.
                If extension = ".jpg" OrElse extension = ".png" OrElse extension = ".jpeg" OrElse extension = ".gif" OrElse extension = ".bmp" Then
                    WritePictureToDB(ds, file)
                Else
                    WriteFileToDB(ds, file)
                End If
            Next
        End Sub

        Public Sub WriteFileToDB(ds As TORTERIODataSource, path As String)
            Dim pDoc = New Document()
            pDoc.Word = GarlaRenWord.Standard 'Office Standard
            pDoc.Category = 2075 ' Sonstige Dokumente
            WriteDocumentToDB(ds, pDoc, path)
        End Sub

        Private Sub WritePictureToDB(ds As TORTERIODataSource, path As String)
            Dim pDoc = New Document()
            pDoc.Word = GarlaRenWord.Abbildung 'Abbildung
            pDoc.Category = 2075 ' Sonstige Dokumente
            WriteDocumentToDB(ds, pDoc, path)
        End Sub

        ''' <summary>
        ''' Both document writers funnel into this method, and only the Word value differs between
        ''' them. The key fields link the document to the art record by Nummer, and the sub-key
        ''' fields are cleared.
        ''' </summary>
        Public Sub WriteDocumentToDB(ds As TORTERIODataSource, tDoc As Document, path As String)
            tDoc.SourceFile = path
            tDoc.Bezeichnung = IO.Path.GetFileNameWithoutExtension(path)
            tDoc.Key = Nummer
            tDoc.KeyType = DocumentHelper.DocumentKeyType.Kunst
            tDoc.Sub_Key_Type = String.Empty                    ' SubSub Key empty
            tDoc.Sub_Key_Value = String.Empty                   ' SubSub Key empty

            ' When database documents are not enabled, DataType keeps whatever value Document sets
            ' by default.
            If DocumentHelper.UseDatabaseDocuments Then
                tDoc.DataType = TORTERIO.BLL.Documents.DocumentHelper.DocumentDataType.Database
            End If

            ' Do not forget to add Document to LBS
            DocumentHelper.AddDocument(tDoc, ds, PlugInManager.Instance, PlugInManager.Instance.SecurityProvider.CurrentUser.ID)
        End Sub
    End Class

End Class
