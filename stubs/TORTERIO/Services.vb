' Stand-in for the host library's person, company, account, energy, property and document services
' (TORTERIO.BLL, TORTERIO.BLL.DBlayer, TORTERIO.BLL.Documents), on the host's tables in stubs/db.
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    Friend Module Lookup
        ' Whether the table has a row whose column holds the value.
        Friend Function RowExists(ds As TORTERIODataSource, table As String, column As String, value As Object) As Boolean
            Return CInt(ds.GetValue("select count(*) from " & table & " where " & column & " = @value", ds.GetNewParameter("value", value))) > 0
        End Function
    End Module

    Public Class FMPerson
        ' A person of the host's staff list; fnam is the surname, vnam the first name.
        Public Shared Sub InsertPerson(ds As TORTERIODataSource, pnr As String, fnam As String, vnam As String, dvernr As Integer, aktiv As Boolean, perstype As Integer)
            Dim person As New InsertUpateManager(ds, "T_FMS_PERSON")
            person.AddDataParameter("pnr", pnr)
            person.AddDataParameter("fnam", fnam)
            person.AddDataParameter("vnam", vnam)
            person.AddDataParameter("ident", fnam & " " & vnam)
            person.AddDataParameter("dvernr", dvernr)
            person.AddDataParameter("aktiv", aktiv)
            person.AddDataParameter("perstype", perstype)
            person.PerformInsert()
        End Sub

        ' The names (ident) of the people whose numbers the text lists, parted by the separator.
        Public Shared Function PNRs2Names(ds As TORTERIODataSource, pnrs As String, separator As String) As String
            Return String.Join(separator, pnrs.Split({separator}, StringSplitOptions.RemoveEmptyEntries).
                Select(Function(pnr) Convert.ToString(ds.GetValue("select ident from t_fms_person where pnr = @pnr", ds.GetNewParameter("pnr", pnr.Trim())))))
        End Function

        ' The next free seven-digit number that starts with the prefix.
        Public Shared Function GetNextPNR(ds As TORTERIODataSource, prefix As String) As String
            Dim last = ds.GetValue("select max(pnr) from t_fms_person where pnr like @prefix and length(pnr) = 7", ds.GetNewParameter("prefix", prefix & "%"))
            If IsDBNull(last) Then Return prefix.PadRight(6, "0"c) & "1"
            Return (CLng(last) + 1).ToString()
        End Function

        ' Adds the person, or updates the one with that number; counts additions in iSuccess, changes in iError.
        Public Shared Function SaveUpdateFMSPerson(ds As TORTERIODataSource, pnr As Object, vorname As Object, nachname As Object, titel As Object, titel2 As Object,
                                                   dort As Object, oe As Object, oeLang As Object, zimmernr As Object, telnr As Object, email As Object,
                                                   ByRef meldung As String, ByRef iSuccess As Integer, ByRef iError As Integer) As Boolean
            Dim exists = RowExists(ds, "t_fms_person", "pnr", pnr)
            Dim person As New InsertUpateManager(ds, "t_fms_person")
            Dim details As New InsertUpateManager(ds, "T_telvz_vwMitarbeiterErw")
            For Each value In {("vnam", vorname), ("fnam", nachname), ("ident", CObj(nachname & " " & vorname)), ("atitl", titel), ("btitl", titel2), ("dort", dort),
                               ("dstnrz", oe), ("orgbez", oeLang), ("zimmernr", zimmernr)}
                person.AddDataParameter(value.Item1, value.Item2)
            Next
            details.AddDataParameter("klappe", telnr)
            details.AddDataParameter("email", email)
            If exists Then
                person.AddWhereParameter("pnr", pnr)
                person.PerformUpdate()
                ' a person without a detail row gets one
                If RowExists(ds, "T_telvz_vwMitarbeiterErw", "id", pnr) Then
                    details.AddWhereParameter("id", pnr)
                    details.PerformUpdate()
                Else
                    details.AddDataParameter("id", pnr)
                    details.PerformInsert()
                End If
                iError += 1
            Else
                person.AddDataParameter("pnr", pnr)
                person.AddDataParameter("dvernr", 1)
                details.AddDataParameter("id", pnr)
                person.PerformInsert()
                details.PerformInsert()
                iSuccess += 1
            End If
            Return True
        End Function
    End Class

    Public Class FMFirmen
        ' Updates the company with that id, or adds a new one where there is none; gives its id.
        Public Shared Function UpdateInsertFirma(ds As TORTERIODataSource, mandant As Integer, typ As Integer, id As Integer, gewerk As String, firma As String,
                                                 adresse As String, plz As String, ort As String, tel As String, fax As String, email As String, handy As String,
                                                 bemerkung As String, liegid As String) As Integer
            Dim exists = id > 0 AndAlso RowExists(ds, "t_firmenverwaltung", "autoid", id)
            Dim company As New InsertUpateManager(ds, "t_firmenverwaltung")
            For Each value In {("gewerk", gewerk), ("firma", firma), ("adresse", adresse), ("plz", plz), ("ort", ort), ("tel", tel), ("fax", fax),
                               ("email", email), ("handy", handy), ("bemerkung", bemerkung), ("liegid", liegid)}
                company.AddDataParameter(value.Item1, value.Item2)
            Next
            company.AddDataParameter("chuid", DRARALIOSecurityProvider.CurrentUser.ID)
            company.AddDataParameter("chdat", Now)
            If exists Then
                company.AddWhereParameter("autoid", id)
                company.PerformUpdate()
                Return id
            End If
            company.PerformInsert()
            Return company.SelectMaxId("autoid")
        End Function

        Public Shared Function xxFirmaVorhanden__nicht_benutzen__fuer_imports(ds As TORTERIODataSource, firma As String) As Boolean
            Return RowExists(ds, "t_firmenverwaltung", "firma", firma)
        End Function

        ' The first company of that name (at that property).
        Public Shared Function xxSelectFirma__nicht_benutzen__fuer_imports(ds As TORTERIODataSource, firma As String, Optional liegid As String = Nothing) As DataRow
            Return ds.GetFirstRow("select * from t_firmenverwaltung where firma = '" & firma.Replace("'", "''") & "'" &
                                  If(liegid Is Nothing, "", " and left(liegid, 6) = '" & liegid.Replace("'", "''") & "'") & " order by autoid")
        End Function

        ' The companies, without the deleted ones unless asked for; only those with an active relation if asked for.
        Public Shared Function GetAlleFirmen(ds As TORTERIODataSource, nurAktiveBeziehungen As Boolean, mitGeloeschten As Boolean) As DataTable
            Return ds.RunQuery("select * from t_firmenverwaltung where 1 = 1" & If(mitGeloeschten, "", " and (geloescht is null or geloescht = '0')") &
                               If(nurAktiveBeziehungen, " and aktivebeziehung = 1", "") & " order by firma")
        End Function

        Public Shared Function GetAnsprechpartnerByFirmenID(ds As TORTERIODataSource, firmenId As Object) As DataTable
            Return ds.RunQuery("select * from T_FIRMENVERWALTUNG_ANSPRECHPARTNER where firmenid = " & CInt(firmenId) & " order by id")
        End Function
    End Class

    Public Class FMKonto
        ' One amount of a contract in the host's account table.
        Public Shared Sub InsertKontodaten(ds As TORTERIODataSource, modul As String, bereich As String, kontoart As String, vertragId As Integer, wert As String)
            Dim konto As New InsertUpateManager(ds, "T_FM_KONTO")
            konto.AddDataParameter("modul", modul)
            konto.AddDataParameter("bereich", bereich)
            konto.AddDataParameter("kontoart", kontoart)
            konto.AddDataParameter("vertragsid", vertragId)
            konto.AddDataParameter("wert", wert)
            konto.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
            konto.AddDataParameter("crdat", Now)
            konto.PerformInsert()
        End Sub
    End Class

    Public Class FMEnergiemanagement
        ' The sum of the property's reference sizes of that kind (0: area in m2) valid in the year.
        Public Shared Function GetM2ByJahr(ds As TORTERIODataSource, bezgrId As Integer, jahr As String, liegid As String) As Double
            Dim value = ds.GetValue("select sum(z.wert) from T_EM_ZUW_BEZGR_EBB z join t_em_ebb e on e.ebb_id = z.ebb_id " &
                                    "where e.liegid = @liegid and z.bezgr_id = @bezgr and left(z.datumvon, 4) <= @jahr and (z.datumbis is null or left(z.datumbis, 4) >= @jahr)",
                                    ds.GetNewParameter("liegid", liegid), ds.GetNewParameter("bezgr", bezgrId), ds.GetNewParameter("jahr", jahr))
            Return If(IsDBNull(value), 0, CDbl(value))
        End Function
    End Class

    ' The host's documents: the index row (ixdoc), its attributes (t_doc_ext) and its content (t_doc_bin).
    Public Class FMDocuments
        Public Shared Function SelectDocument(ds As TORTERIODataSource, docId As Integer) As Documents.Document
            Dim row = ds.GetFirstRow("select ix.id, ix.rkvid, ix.name, ix.label, ix.path, ix.ext, ix.words, ix.categories, ext.schlagwoerter " &
                                     "from ixdoc ix left join t_doc_ext ext on ext.docid = ix.id where ix.id = " & docId)
            If row Is Nothing Then Return Nothing
            Return New Documents.Document With {.Id = CInt(row("id")), .Key = row("rkvid").ToString(), .Bezeichnung = row("label").ToString(),
                .Directory = row("path").ToString(), .DestFile = IO.Path.Combine(row("path").ToString(), row("name").ToString() & "." & row("ext").ToString()),
                .Word = CInt(Val(row("words").ToString())), .Category = CInt(Val(row("categories").ToString())),
                .Schlagwoerter = row("schlagwoerter").ToString()}
        End Function

        ' Adds the document (and its content, where it has one) and sets its id.
        Public Shared Sub InsertDocument(ds As TORTERIODataSource, doc As Documents.Document, userId As Integer, connection As Object)
            Dim file = If(doc.SourceFile, "")
            Dim index As New InsertUpateManager(ds, "ixdoc")
            index.AddDataParameter("rkv", "RKV")
            index.AddDataParameter("rkvid", doc.Key)
            index.AddDataParameter("name", IO.Path.GetFileNameWithoutExtension(file))
            index.AddDataParameter("label", doc.Bezeichnung)
            index.AddDataParameter("path", If(doc.Directory, ""))
            index.AddDataParameter("ext", IO.Path.GetExtension(file).TrimStart("."c))
            index.AddDataParameter("words", doc.Word)
            index.AddDataParameter("categories", doc.Category)
            index.AddDataParameter("uid", userId)
            index.AddDataParameter("cruid", userId)
            index.AddDataParameter("crdat", Now)
            If doc.Data IsNot Nothing Then index.AddDataParameter("size", New IO.FileInfo(file).Length)
            index.PerformInsert()
            doc.Id = index.SelectMaxId("id")
            Dim ext As New InsertUpateManager(ds, "t_doc_ext")
            For Each value In {("docid", CObj(doc.Id)), ("categoryid", doc.Category), ("wid", doc.Word), ("rkv_id", doc.Key), ("bezeichnung", doc.Bezeichnung),
                               ("schlagwoerter", doc.Schlagwoerter), ("az", doc.Aktenzeichnung), ("kurzinfo", doc.Kurzinfo),
                               ("datum_beginn", If(doc.DatumBegin.HasValue, doc.DatumBegin.Value.ToString("yyyyMMdd"), Nothing)),
                               ("datum_ende", If(doc.DatumEnde.HasValue, doc.DatumEnde.Value.ToString("yyyyMMdd"), Nothing))}
                ext.AddDataParameter(value.Item1, value.Item2)
            Next
            ext.PerformInsert()
            If doc.Data Is Nothing Then Return
            Dim bin As New InsertUpateManager(ds, "t_doc_bin")
            For Each value In {("docid", CObj(doc.Id)), ("documentdata", doc.Data), ("filecreateddate", doc.FileCreateDate), ("filechangeddate", doc.FileChangeDate),
                               ("binaryformat", doc.BinaryFormat), ("thumbnail", doc.Thumbnail), ("cruid", userId), ("crdat", Now)}
                bin.AddDataParameter(value.Item1, value.Item2)
            Next
            bin.PerformInsert()
        End Sub
    End Class

End Namespace

Namespace TORTERIO.BLL.DBlayer
    Public Class FMLiegenschaftsLayer
        ' Every property with its id and a display text "liegid wirtschaftskoerper".
        Public Shared Function GetAlleLiegenschaften(ds As TORTERIODataSource, orderBy As String) As DataTable
            Return ds.RunQuery("select liegid, liegid + ' ' + isnull(wirtschaftskoerper, '') as Wirtmitliegid from t_liegenschaft order by " & orderBy)
        End Function
    End Class
End Namespace

Namespace TORTERIO.BLL.Documents

    Public Class Document
        Public Property Id As Integer
        Public Property Category As Integer
        Public Property Word As Integer
        Public Property Key As String
        Public Property KeyType As DocumentHelper.DocumentKeyType
        Public Property Sub_Key_Type As String
        Public Property Sub_Key_Value As String
        Public Property SourceFile As String
        Public Property DestFile As String
        Public Property Directory As String
        Public Property Bezeichnung As String
        Public Property Kurzinfo As String
        Public Property Aktenzeichnung As String
        Public Property Schlagwoerter As String
        Public Property DatumBegin As Date?
        Public Property DatumEnde As Date?
        Public Property DataType As DocumentHelper.DocumentDataType
        Public Property Data As Byte()
        Public Property Thumbnail As Byte()
        Public Property BinaryFormat As String
        Public Property FileCreateDate As Date?
        Public Property FileChangeDate As Date?

        ' The file's content, compressed with GZip, and its dates.
        Public Sub SetDataAndCompress(fileName As String)
            Using target As New IO.MemoryStream
                Using zip As New IO.Compression.GZipStream(target, IO.Compression.CompressionMode.Compress)
                    Dim content = IO.File.ReadAllBytes(fileName)
                    zip.Write(content, 0, content.Length)
                End Using
                Data = target.ToArray()
            End Using
            BinaryFormat = "GZip"
            FileCreateDate = IO.File.GetCreationTime(fileName)
            FileChangeDate = IO.File.GetLastWriteTime(fileName)
        End Sub

        ' A new document's file: its content and name.
        Public Sub SetNewDocumentData(fileName As String)
            SetDataAndCompress(fileName)
            SourceFile = fileName
            DestFile = IO.Path.GetFileName(fileName)
        End Sub
    End Class

    Public Class DocumentHelper
        Public Enum DocumentKeyType
            Undefiniert = 0
            Kunst = 1
            AbteilungOderLiegenschaftOderGeberNehmer = 2
        End Enum

        Public Enum DocumentDataType
            RKVDocBin = 0
            Database = 1
            Att_Infrarot = 2
        End Enum

        Public Shared ReadOnly Property UseDatabaseDocuments As Boolean = True

        ' Stores the document with the content of its source file.
        Public Shared Sub AddDocument(doc As Document, ds As TORTERIODataSource, plugin As PlugInLib.PlugInManager, userId As Integer)
            doc.SetNewDocumentData(doc.SourceFile)
            FMDocuments.InsertDocument(ds, doc, userId, Nothing)
        End Sub
    End Class

End Namespace
