' Stand-in for the host library's person, company, account, energy, property and document services
' (TORTERIO.BLL, TORTERIO.BLL.DBlayer, TORTERIO.BLL.Documents), on the host's tables in stubs/db.
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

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

        Public Shared Function PNRs2Names(ds As TORTERIODataSource, pnrs As String, separator As String) As String
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetNextPNR(ds As TORTERIODataSource, prefix As String) As String
            Throw New NotImplementedException()
        End Function

        Public Shared Function SaveUpdateFMSPerson(ds As TORTERIODataSource, pnr As Object, vorname As Object, nachname As Object, titel As Object, titel2 As Object,
                                                   dort As Object, oe As Object, oeLang As Object, zimmernr As Object, telnr As Object, email As Object,
                                                   ByRef meldung As String, ByRef iSuccess As Integer, ByRef iError As Integer) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class

    Public Class FMFirmen
        Public Shared Function UpdateInsertFirma(ds As TORTERIODataSource, mandant As Integer, typ As Integer, id As Integer, kurzname As String, firma As String,
                                                 adresse As String, plz As String, ort As String, tel As String, fax As String, email As String, handy As String,
                                                 bemerkung As String, liegid As String) As Integer
            Throw New NotImplementedException()
        End Function

        Public Shared Function xxFirmaVorhanden__nicht_benutzen__fuer_imports(ds As TORTERIODataSource, firma As String) As Boolean
            Return CInt(ds.GetValue("select count(*) from t_firmenverwaltung where firma = @firma", ds.GetNewParameter("firma", firma))) > 0
        End Function

        Public Shared Function xxSelectFirma__nicht_benutzen__fuer_imports(ds As TORTERIODataSource, firma As String, Optional liegid As String = Nothing) As DataRow
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetAlleFirmen(ds As TORTERIODataSource, nurAktive As Boolean, mitAnsprechpartner As Boolean) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetAnsprechpartnerByFirmenID(ds As TORTERIODataSource, firmenId As Object) As DataTable
            Throw New NotImplementedException()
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

    Public Class FMDocuments
        Public Shared Function SelectDocument(ds As TORTERIODataSource, docId As Integer) As Documents.Document
            Throw New NotImplementedException()
        End Function

        Public Shared Sub InsertDocument(ds As TORTERIODataSource, doc As Documents.Document, userId As Integer, connection As Object)
            Throw New NotImplementedException()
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

        Public Sub SetDataAndCompress(fileName As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetNewDocumentData(fileName As String)
            Throw New NotImplementedException()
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

        Public Shared Sub AddDocument(doc As Document, ds As TORTERIODataSource, plugin As PlugInLib.PlugInManager, userId As Integer)
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace
