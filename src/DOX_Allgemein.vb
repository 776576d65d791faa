' Two shared routines bulk-import rows from a source table into the document tables, each inside a
' single transaction on the passed data source. For every source row they create a fresh GUID and
' insert a type-specific record plus a PIDX index row that share that uid and hid, so the two rows
' point at each other. The first routine starts by deleting every PIDX row with chuid 509 and the
' OT_WI_COMMON rows sharing their uid. The second routine also writes a PIDX_assigns link for each
' row. Both commit and show a message only after every row succeeds, and otherwise log the error
' and roll back.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports System.Windows.Forms

Public Class DOX_Allgemein
   ''' <summary>
   ''' Replaces the earlier chuid 509 rows, then numbers each source row with a running counter
   ''' appended to a fixed hid prefix.
   ''' </summary>
   Public Shared Sub InsertRALNOFENAnalgen(ByVal ds As TORTERIODataSource)
      Try
         ds.BeginTransaction()

         Dim strSQL As String
         Dim commonUID As String
         Dim templateUID As String
         Dim hidStart As String

         Dim intCount As Integer

         ' This must run before the PIDX delete, because its subquery finds the uids through PIDX;
         ' in the other order it would match nothing.
         strSQL = "delete from torterio_dox.OT_WI_COMMON where uid in (select uid from torterio_dox.PIDX where chuid=509)"
         ds.ExcecuteNonQuery(strSQL)
         strSQL = "delete from torterio_dox.PIDX where chuid=509"
         ds.ExcecuteNonQuery(strSQL)


         commonUID = "0B569921-DDD1-4C7D-B96F-253F0B82CD39"
         templateUID = "02D61B1C-2EE7-4FE7-9200-D81663771887"
         hidStart = "01-000001-001-ET-BR-T21_01-11_01-013_"
         ' The counter is incremented before it is used, so the first row's hid ends in "_03", the
         ' second in "_04".
         intCount = 2

         strSQL = "select * from RALNOFEN_Prüfungsliste"
         Dim Tabelle As DataTable = ds.RunQuery(strSQL)
         For Each tmpRow As DataRow In Tabelle.Rows
            ' The same GUID becomes the uid of both the OT_WI_COMMON row and the PIDX row, which
            ' links them.
            Dim tmpGUID As Guid = Guid.NewGuid
            intCount += 1

            Dim iUM As New BLL.InsertUpateManager(ds, "torterio_dox.OT_WI_COMMON")
            iUM.AddDataParameter("uid", tmpGUID.ToString)
            ' The counter has at least two digits: 3 gives "03" and 103 gives "103".
            iUM.AddDataParameter("hid", hidStart & Format(intCount, "00"))
            iUM.AddDataParameter("typenbezeichnung", tmpRow("art"))
            iUM.PerformInsert()

            ' Collects source columns as key=value lines ending in CRLF, which are stored as the
            ' PIDX comment; the Prüfdatum line reads the Prüfungsdatum column.
            Dim hinweis As String = ""
            hinweis = hinweis & "BAB_NUM=" & tmpRow("BAB_NUM") & vbCrLf
            hinweis = hinweis & "BAB_BEZ=" & tmpRow("BAB_BEZ") & vbCrLf
            hinweis = hinweis & "OBJ_NUM=" & tmpRow("OBJ_NUM") & vbCrLf
            hinweis = hinweis & "OBJ_ID=" & tmpRow("OBJ_ID") & vbCrLf
            hinweis = hinweis & "Typ=" & tmpRow("Typ") & vbCrLf
            hinweis = hinweis & "Brandschutzklasse=" & tmpRow("Brandschutzklasse") & vbCrLf
            hinweis = hinweis & "Prüfungsfirma=" & tmpRow("Prüfungsfirma") & vbCrLf
            hinweis = hinweis & "Prüfer=" & tmpRow("Prüfer") & vbCrLf
            hinweis = hinweis & "Prüfdatum=" & tmpRow("Prüfungsdatum") & vbCrLf
            hinweis = hinweis & "Bemerkung=" & tmpRow("Bemerkung") & vbCrLf


            iUM = New BLL.InsertUpateManager(ds, "torterio_dox.PIDX")
            iUM.AddDataParameter("uid", tmpGUID.ToString)
            ' This must give the same hid as the OT_WI_COMMON insert, so it uses the same
            ' expression.
            iUM.AddDataParameter("hid", hidStart & Format(intCount, "00"))
            iUM.AddDataParameter("hid_typeid", 1)
            iUM.AddDataParameter("state", 10)
            iUM.AddDataParameter("childs", 1)
            iUM.AddDataParameter("intend", 7)
            iUM.AddDataParameter("name", tmpRow("obj_num"))
            iUM.AddDataParameter("chuid", 509)
            ' Now is read on each call, so chdat and crdat can differ slightly.
            iUM.AddDataParameter("chdat", Now)
            iUM.AddDataParameter("cruid", 509)
            iUM.AddDataParameter("crdat", Now)
            iUM.AddDataParameter("sort_type", 20)
            iUM.AddDataParameter("type_uid", commonUID)
            iUM.AddDataParameter("ref_template_uid", templateUID)
            iUM.AddDataParameter("comment", hinweis)
            iUM.PerformInsert()
         Next

         ' Nothing is committed until every row has been inserted, so a failure also undoes the
         ' initial deletes.
         ds.CommitTransaction()

         MsgBox("durch")
      Catch ex As Exception
         ' The error is shown first, and the rollback then discards the deletes and all inserts
         ' made so far.
         LogHandler.ShowError(GetType(Allgemein), vbCrLf & ex.Message, ex)
         ds.RollbackTransaction()
      End Try
   End Sub

   ''' <summary>
   ''' Builds each hid from the row's inventory number, so the rows need no counter.
   ''' </summary>
   Public Shared Sub InsertInventarZALROTIX(ByVal ds As TORTERIODataSource)
      Try
         ds.BeginTransaction()

         Dim commonUID As String
         Dim templateUID As String
         Dim hidStart As String

         commonUID = "506734cf-2d9b-4f49-be3d-65de3ed46521"
         templateUID = "0b86ebe1-c86f-45db-8247-5566b10248bf"
         hidStart = "INV-"

         Dim strSQL As String = "select * from _zalrotix_inventar_alle"
         Dim Tabelle As DataTable = ds.RunQuery(strSQL)
         For Each tmpRow As DataRow In Tabelle.Rows
            Dim tmpGUID As Guid = Guid.NewGuid
            ' Replaced for each row, for example inventarnummer 4711 gives "INV-4711".
            hidStart = "INV-" & tmpRow("inventarnummer")

            Dim iUM As New BLL.InsertUpateManager(ds, "torterio_dox.OT_inventar")
            iUM.AddDataParameter("uid", tmpGUID.ToString)
            iUM.AddDataParameter("hid", hidStart)
            ' Pads to six characters by keeping the last six: anlage 42 gives "000042", and
            ' 1234567 gives "234567".
            iUM.AddDataParameter("anlagennummer", Strings.Right("00000" & tmpRow("anlage"), 6))
            iUM.AddDataParameter("inventarnummer", tmpRow("inventarnummer"))
            iUM.AddDataParameter("bezeichnung", tmpRow("anlagenbezeichnung"))
            iUM.AddDataParameter("anschaffungspreis", tmpRow("aktuellerPreis"))
            iUM.AddDataParameter("Aktivierungsdatum", tmpRow("AktDat"))
            iUM.PerformInsert()

            ' Shares uid and hid with the inventory row inserted just above.
            iUM = New BLL.InsertUpateManager(ds, "torterio_dox.PIDX")
            iUM.AddDataParameter("uid", tmpGUID.ToString)
            iUM.AddDataParameter("hid", hidStart)
            iUM.AddDataParameter("hid_typeid", 1)
            iUM.AddDataParameter("state", 10)
            iUM.AddDataParameter("childs", 1)
            iUM.AddDataParameter("intend", 1)
            iUM.AddDataParameter("name", tmpRow("anlagenbezeichnung"))
            iUM.AddDataParameter("chuid", 509)
            iUM.AddDataParameter("chdat", Now)
            iUM.AddDataParameter("cruid", 509)
            iUM.AddDataParameter("crdat", Now)
            iUM.AddDataParameter("sort_type", 20)
            iUM.AddDataParameter("type_uid", commonUID)
            iUM.AddDataParameter("ref_template_uid", templateUID)
            iUM.PerformInsert()

            iUM = New BLL.InsertUpateManager(ds, "torterio_dox.PIDX_assigns")
            ' Every assignment uses the same xid and links the inventory hid (id1) to the liegid
            ' plus "-001", for example liegid 12 gives "12-001".
            iUM.AddDataParameter("xid", "0db272da-f21a-413c-b777-1e07982af459")
            iUM.AddDataParameter("id1", hidStart)
            iUM.AddDataParameter("id2", tmpRow("liegid") & "-001")
            iUM.PerformInsert()
         Next
         ' All three inserts for every row are committed together.
         ds.CommitTransaction()

         MsgBox("durch")
      Catch ex As Exception
         LogHandler.ShowError(GetType(Allgemein), vbCrLf & ex.Message, ex)
         ' The rollback discards every row inserted before the failure.
         ds.RollbackTransaction()
      End Try
   End Sub
End Class
