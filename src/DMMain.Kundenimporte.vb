' Wires a set of data import and update buttons on this plug-in control to routines in other
' modules, and holds two pieces of import logic of its own. Most handlers follow one pattern: show
' a Yes/No MsgBox and, only on Yes, pass the shared data source m_ds to a shared routine. A few
' handlers skip the prompt and run at once. The table function creates a staging table for person
' data when it is missing. The DOX handler walks property types, then properties, then objects,
' and writes a three-level index tree. Errors in the two local routines are shown and logged
' through the log handler and are not rethrown.
Option Explicit On
Imports TORTERIO.PlugInLib

Partial Public Class DMMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    ''' <summary>
    ''' Makes sure the staging table named by m_TabellennameFuerImport_Person exists. It looks the
    ''' name up in the SQL Server catalog view sys.tables and issues a CREATE TABLE with a fixed
    ''' column layout only when no row comes back. An existing table is left untouched, so a column
    ''' added to this layout never reaches a table that was created earlier.
    ''' </summary>
    Private Function TabellennameExists()
        Try
            Dim strSQL As String
            ' Single quotes in the name are doubled so the name stays one string literal in the
            ' lookup; for example O'Neil becomes O''Neil.
            strSQL = "select * from sys.tables where tables.name = '" & Replace(m_TabellennameFuerImport_Person, "'", "''") & "'"
            Dim rows = m_ds.RunQuery(strSQL)
            ' Zero rows means no table of that name exists yet; any nonzero count skips creation
            ' entirely.
            If rows.Rows.Count = 0 Then
                Dim strSQLCreate As String = ""
                ' Inside a bracketed identifier a closing bracket is escaped by doubling it, so a
                ' name containing ] still forms one identifier; for example a]b becomes [a]]b].
                strSQLCreate = strSQLCreate & "CREATE TABLE [dbo].[" & Replace(m_TabellennameFuerImport_Person, "]", "]]") & "](" & vbCrLf
                ' PNR, DVERNR and PersType are the only NOT NULL columns, so every row written to
                ' this table must supply all three; every other column accepts NULL.
                strSQLCreate = strSQLCreate & vbTab & "[PNR] [nvarchar](7) NOT NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[DVERNR] [nvarchar](1) NOT NULL," & vbCrLf
                ' Date-like columns such as VONDAT, GEBDAT and EINDAT are declared as text of at
                ' most 10 characters, not as date types, so the database stores whatever string
                ' arrives without checking it as a date.
                strSQLCreate = strSQLCreate & vbTab & "[VONDAT] [nvarchar](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[IDENT] [nvarchar](300) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[FNAM] [nvarchar](300) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[VNAM] [nvarchar](300) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[AKGRK] [nvarchar](20) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[AKGRL] [nvarchar](60) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[ATITK] [varchar](60) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[ATITL] [varchar](60) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[GEBDAT] [varchar](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[GESCHL] [nvarchar](1) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[AKTPEN] [nvarchar](1) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[BEXALSK] [nvarchar](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[BEXALSL] [nvarchar](60) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[DSTNR] [nvarchar](50) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[DSTNRK] [nvarchar](max) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[ORGBEZ] [char](120) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[PLZ] [char](5) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[ORT] [char](30) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[STR] [char](30) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[DSTNRZ] [nvarchar](50) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[DSTNRZK] [nvarchar](max) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[ORGBEZZ] [char](120) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[PLZ2] [char](5) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[ORT2] [char](30) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[STR2] [char](30) NULL," & vbCrLf
                ' BEXAUSM and PersType are the only numeric columns. decimal(7, 3) allows four
                ' digits before the point and three after it, so the largest value is 9999.999.
                strSQLCreate = strSQLCreate & vbTab & "[BEXAUSM] [decimal](7, 3) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[BEXARTK] [varchar](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[DVERWG] [char](4) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[DPOABWE] [char](8) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[ABWVON] [varchar](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[ABWBIS] [varchar](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[EINDAT] [varchar](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[AUSDAT] [varchar](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[PENSDT] [varchar](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[PKR] [char](3) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[PKRK] [char](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[DZWK] [char](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[DORT] [nvarchar](200) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[AKGR2K] [char](20) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[AKGR2L] [char](60) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[BTITK] [char](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[BTITL] [char](60) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[FTITK] [char](10) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[FTITL] [char](60) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[PersType] [smallint] NOT NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[NAONR] [char](6) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[NAONR2K] [varchar](25) NULL," & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[NAONR2L] [varchar](255) NULL, " & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[EMAIL] [varchar](255) NULL, " & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[HauptNrBezFax] [varchar](255) NULL, " & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[Fax] [varchar](255) NULL, " & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[HauptNrBez] [varchar](255) NULL, " & vbCrLf
                strSQLCreate = strSQLCreate & vbTab & "[Klappe] [varchar](255) NULL, " & vbCrLf
                ' The last column has no trailing comma because the closing parenthesis follows.
                ' Adding a column after it means adding a comma on this line first.
                strSQLCreate = strSQLCreate & vbTab & "[Handy] [varchar](255) NULL " & vbCrLf
                strSQLCreate = strSQLCreate & ")"
                ' Runs the assembled statement. The vbCrLf and vbTab pieces only lay out the text
                ' and do not change its meaning.
                m_ds.ExcecuteNonQuery(strSQLCreate)
            End If

        Catch ex As Exception
            ' A failure in either the lookup or the CREATE is shown to the user with the exception
            ' message and logged. The function then ends normally, so a caller gets no exception
            ' even when the table is still missing.
            TORTERIO.LogHandler.ShowError(GetType(DMMain), "Fehler bei der Abfrage(Tabellenname existiert) " + vbNewLine + ex.Message, ex)
        End Try
    End Function

    Private Sub cmdPMGrundstuecke_Click(sender As Object, e As EventArgs) Handles cmdPMGrundstuecke.Click
    End Sub

    ''' <summary>
    ''' Starts the property import at once, with no confirmation prompt, unlike most handlers in
    ''' this class.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Liegenschaftsmanagement.ImportLiegenschaftenMagMeldatia(m_ds)
    End Sub

    ''' <summary>
    ''' Also runs without a prompt and hands over only the data source.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Liegenschaftsmanagement.ImportLiegenschaftenOeffentlichesGutTelrelor(m_ds)
    End Sub
    ''' <summary>
    ''' The invoice import runs only when the user answers Yes; answering No does nothing.
    ''' </summary>
    Private Sub cmdRechnungsimport_Click(sender As Object, e As EventArgs) Handles cmdRechnungsimport.Click
        If MsgBox("Import von Rechnungen für Sparkasse", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Rechnungseingabe.InsertRechnungSparkasse(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Same Yes/No guard before the routine that assigns printers to cost centres.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If MsgBox("Gkkoe Drucker zu kostenstelle starten?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Kostenstellenmanagement.KostenstellenDruckerTORRETEC(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' The area-usage import is guarded by the same Yes/No confirmation.
    ''' </summary>
    Private Sub cmdSparkasseUdateFlaeche_Click(sender As Object, e As EventArgs) Handles cmdSparkasseUdateFlaeche.Click
        If MsgBox("Wollen Sie die Flächennutzung importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Flaechenmanagement.ImportFehlendeFlaechenZuweisung(m_ds)
        End If
    End Sub
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If MsgBox("Wollen Sie das akonto updaten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.ProzessdokumetenImportAkonto(m_ds)
        End If
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If MsgBox("Wollen Sie den Import der Grundstücke starten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Allgemein.InsertGrundstueckeMagMeldatia(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Runs without a confirmation prompt, like the property import buttons above.
    ''' </summary>
    Private Sub cmdObjektverantwortliche_Click(sender As Object, e As EventArgs) Handles cmdObjektverantwortliche.Click
        Objektmanagement.ImportObjektverantwortlicheMagMeldatia(m_ds)
    End Sub

    ''' <summary>
    ''' Builds a three-level index tree in ISH_DOX.PIDX from the property data. Each distinct
    ''' objekttyp gets one root row, each property of that type gets a row below it, and each object
    ''' of that property gets a row below that. HID encodes the path as type number, liegid and
    ''' objid joined by hyphens, and INTEND holds the depth: 0, 1 or 2.
    ''' </summary>
    Private Sub cmdImportDoxElemente_Click(sender As Object, e As EventArgs) Handles cmdImportDoxElemente.Click
        Try
            Dim strSQl As String
            strSQl = "select distinct objekttyp  from t_liegenschaft"
            Dim rows As DataTable = m_ds.RunQuery(strSQl)
            Dim lst As New Dictionary(Of Integer, String)
            ' Running number of the current objekttyp, starting at 1. It becomes the first HID
            ' segment of the type row and of every row beneath it.
            Dim iIndex As Integer = 1
            For Each row As DataRow In rows.Rows
                Dim strSQLINsert As String = "insert into ISH_DOX.PIDX (UID,HID,HID_TYPEID,STATE,CHILDS,INTEND,NAME,AMOUNT,CHUID,CHDAT,CRUID,CRDAT,TYPE_UID,REF_TEMPLATE_UID)" & vbNewLine
                ' HID is the number padded to three digits with Strings.Right. For example, iIndex
                ' 1 gives Right("0001", 3) = 001 and iIndex 12 gives 012. From 1000 on only the
                ' last three digits remain, so 1000 gives 000. The type name is quote-doubled to
                ' stay inside its literal.
                strSQLINsert += "values  (NEWID()," & "'" & Strings.Right("000" & iIndex, 3) & "', 1, 10, 1, 0, '" & row.Item("objekttyp").ToString().Replace("'", "''") & "', 1, 0, GETDATE(), 509, GETDATE(),'d218a04a-f438-451e-bc79-88aa40801ed7','bf35abd2-b71c-45e3-b31d-81592fabfd56')"
                m_ds.ExcecuteNonQuery(strSQLINsert)
                lst.Add(iIndex, row.Item("objekttyp").ToString())
                ' Fetches every property of the current type; the same quote doubling keeps the
                ' comparison value intact.
                Dim strSQLObj = "select * from t_liegenschaft where objekttyp='" & row.Item("objekttyp").ToString().Replace("'", "''") & "'"
                Dim rowsObj As DataTable = m_ds.RunQuery(strSQLObj)
                For Each rowObj As DataRow In rowsObj.Rows
                    ' liegid is escaped once here and reused in this row's HID, its rkv_id and the
                    ' query for its objects.
                    Dim strLiegId As String = rowObj.Item("liegid").ToString().Replace("'", "''")
                    Dim strSQLObjINsert As String = "insert into ISH_DOX.PIDX (UID,HID,HID_TYPEID,STATE,CHILDS,INTEND,NAME,AMOUNT,CHUID,CHDAT,CRUID,CRDAT,TYPE_UID,REF_TEMPLATE_UID,rkv_id)" & vbNewLine
                    ' Second-level row: HID is the type number plus liegid, such as 001-<liegid>.
                    ' INTEND is 1, the name comes from wirtschaftskoerper and rkv_id stores the
                    ' liegid.
                    strSQLObjINsert += "values  (NEWID()," & "'" & Strings.Right("000" & iIndex, 3) & "-" & strLiegId & "', 1, 10, 1, 1, '" & rowObj.Item("wirtschaftskoerper").ToString().Replace("'", "''") & "', 1, 0, GETDATE(), 509, GETDATE(),'29b8b402-ac84-4369-b203-6bd46a06fb15','561c2e52-69ec-457c-8b2e-ac9d8c4c76d2','" & strLiegId & "')"
                    m_ds.ExcecuteNonQuery(strSQLObjINsert)

                    ' Objects are matched by the escaped liegid string, so each property row gets
                    ' only its own children.
                    Dim strSQLielement = "select * from t_objekt where liegid='" & strLiegId & "'"
                    Dim rowsel As DataTable = m_ds.RunQuery(strSQLielement)
                    For Each rowelement As DataRow In rowsel.Rows
                        Dim strSQLINsert2 As String = "insert into ISH_DOX.PIDX (UID,HID,HID_TYPEID,STATE,CHILDS,INTEND,NAME,AMOUNT,CHUID,CHDAT,CRUID,CRDAT,TYPE_UID,REF_TEMPLATE_UID,rkv_id)" & vbNewLine
                        ' Third-level row: HID is 001-<liegid>-<objid>, INTEND is 2 and the name
                        ' comes from bez. rkv_id is liegid-objid, which is the HID without the
                        ' type prefix.
                        strSQLINsert2 += "values  (NEWID()," & "'" & Strings.Right("000" & iIndex, 3) & "-" & strLiegId & "-" & rowelement.Item("objid").ToString().Replace("'", "''") & "', 1, 10, 1, 2, '" & rowelement.Item("bez").ToString().Replace("'", "''") & "', 1, 0, GETDATE(), 509, GETDATE(),'c833182e-6602-4318-bc18-71d2ebc9b141','b1b919d4-e26d-42a2-af47-e0f038978cbe','" & strLiegId & "-" & rowelement.Item("objID").ToString().Replace("'", "''") & "')"
                        m_ds.ExcecuteNonQuery(strSQLINsert2)
                    Next
                Next
                ' Incremented only after a type and all its descendants are written, so every row
                ' of one type shares the same prefix.
                iIndex = iIndex + 1
            Next
            ' Shown only after every type has been processed. An exception anywhere jumps to the
            ' Catch block, and this message never appears.
            MsgBox("import durch")
        Catch ex As Exception
            ' Errors are shown and logged, not rethrown, so the click handler always returns
            ' normally.
            TORTERIO.LogHandler.ShowError(GetType(DMMain), "Fehler beim Anlegen der DOX-Elemente " + vbNewLine + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Tenant import behind the usual Yes/No confirmation.
    ''' </summary>
    Private Sub cmdImportMieterMagSalzburg_Click(sender As Object, e As EventArgs) Handles cmdImportMieterMagSalzburg.Click
        If MsgBox("Wollen Sie die Mieter importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Mietflaechenmanagement.MieterImportMagMeldatia(m_ds)
        End If
    End Sub

    Private Sub cmdBrunnenImport_Click(sender As Object, e As EventArgs) Handles cmdBrunnenImport.Click
        If MsgBox("Wollen Sie die Brunnen importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Liegenschaftsmanagement.BrunnenImportMagMeldatia(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Separate from the fountain import above: this one calls the object-level routine, so the two
    ''' buttons reach different modules.
    ''' </summary>
    Private Sub cmdImportBrunnenObjekt_Click(sender As Object, e As EventArgs) Handles cmdImportBrunnenObjekt.Click
        If MsgBox("Wollen Sie die Brunnen importieren(Objekt)", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Objektmanagement.BrunnenImportMagMeldatiaObjekte(m_ds)
        End If
    End Sub
    Private Sub cmdPersImportOBSARIA_Click(sender As Object, e As EventArgs) Handles cmdPersImportOBSARIA.Click
        If MsgBox("Wollen Sie die Personen importieren(OBSARIA)", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Personalmanagement.PersdatenOBSARIA(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Inventory import, confirmed first.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        If MsgBox("Wollen Sie das Inventar importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Inventarmanagement.ImportInventarSZL(m_ds)
        End If
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        If MsgBox("Wollen Sie die Kürzel importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Personalmanagement.PersdatenImportKuerzel(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Company data update; only a Yes answer starts it.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        If MsgBox("Wollen Sie die Firmendaten updaten?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Firmenverwaltung.FirmenUpdateSparkasse(m_ds)
        End If
    End Sub
    Private Sub cmdGrundstueckimoprtVELDATEC_Click(sender As Object, e As EventArgs) Handles cmdGrundstueckimoprtVELDATEC.Click
        If MsgBox("Wollen Sie die Grundstücksdaten importieren?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Allgemein.InsertGrundstueckVELDATEC(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Runs the data check directly, with no prompt.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Allgemein.VELDATEC_UeberpruefungDaten(m_ds)
    End Sub

    ''' <summary>
    ''' The prompt warns that all existing contracts are deleted. Answering Yes is the only gate
    ''' before that routine runs.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        If MsgBox("Wollen Sie die Verträge importieren?" & vbNewLine & "Alle vorhandenen werden gelöscht", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.ImportVertragsmangementVELDATEC(m_ds)
        End If

    End Sub

    ''' <summary>
    ''' The prompt likewise warns that existing damage reports are deleted before the import.
    ''' </summary>
    Private Sub cmdAtvImport_Click(sender As Object, e As EventArgs) Handles cmdAtvImport.Click
        If MsgBox("Wollen Sie die Schadensmeldungenimportieren?" & vbNewLine & "Alle vorhandenen werden gelöscht", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Auftragsmanagement.InsertSchadensmeldungenVELDATEC(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' The prompt warns that existing reference index values are overwritten.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        If MsgBox("Wollen Sie den Referenzindex ändern?" & vbNewLine & "Alle vorhandenen werden überschrieben", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.VELDATEC_UpdateIndexJahrMonat(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the service office with the unit on orders, after confirmation.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        If MsgBox("Wollen sie die Dienstelle durch die WE ersetzen", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Auftragsmanagement.UpdateAuftragVELDATECDienststelleWE(m_ds)
        End If
    End Sub

    Private Sub cmdUpdateBezrik_Click(sender As Object, e As EventArgs) Handles cmdUpdateBezrik.Click
        If MsgBox("Wollen sie die Bezirke updaten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Allgemein.UpdateBezirke(m_ds)
        End If
    End Sub


    ''' <summary>
    ''' Order update behind the usual confirmation.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        If MsgBox("Wollen Sie auf Dienstelle ändern", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Auftragsmanagement.UpdateAuftragVELDATEC_SKNummer(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Sets the start dates of the meters automatically, only after Yes.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        If MsgBox("Wollen Sie das DatumBeginn automatisch setzen", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Energiemanagement.DRARALIO_UpdateZaehlerBeginndatum(m_ds)
        End If
    End Sub

    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        If MsgBox("Wollen Sie die Grundstücke übernehmen mag demo", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Allgemein.PraesentationMagDemo(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Property update, confirmed first.
    ''' </summary>
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        If MsgBox("Wollen Sie die Liegenschaften updaten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Liegenschaftsmanagement.Liegenschaftsupdate(m_ds)
        End If
    End Sub

    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        If MsgBox("Wollen Sie die Brandschutzdaten updaten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Brandschutzmanagement.BrandschutzImportGebauedeklasse(m_ds)
        End If
    End Sub

    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        If MsgBox("Wollen Sie die Rechnungsdaten importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Rechnungseingabe.InsertRechnungSparkasse2016(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same prompt text as the neighbouring invoice button; the two differ only in the
    ''' routine they call.
    ''' </summary>
    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click
        If MsgBox("Wollen Sie die Rechnungsdaten importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Rechnungseingabe.InsertRechnungSparkasse2017(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Occupancy import, confirmed first.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        If MsgBox("Wollen Sie die Belegungsdaten importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Belegungsmanagement.InsertBelegungOBSARIA(m_ds)
        End If
    End Sub

    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        If MsgBox("Wollen Sie die Verträge importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.ImportVertragsmangementVELDATECVersicherungsevidenz(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Occupancy import for free workplaces, a separate routine from the one above.
    ''' </summary>
    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        If MsgBox("Wollen Sie die Belegungsdaten importieren(Freie Arbeitsplätze)", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Belegungsmanagement.InsertFreieAP(m_ds)
        End If
    End Sub

    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        If MsgBox("Wollen Sie den IKG import starten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.ImportLANSAFEN_Rechnungen(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Runs the environmental data update directly, with no prompt.
    ''' </summary>
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        Umweltmanagement.UpdateUmweltdatenDRARALIO(m_ds)
    End Sub

    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        If MsgBox("Wollen Sie den import VELDATEC - Dienstwohnungen starten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.ImportVELDATEC_Dienstwohnungen(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' The prompt text names a different update than the routine called; only the routine decides
    ''' what actually changes.
    ''' </summary>
    Private Sub cmdJALLERIXDokumente_Click(sender As Object, e As EventArgs) Handles cmdJALLERIXDokumente.Click
        If MsgBox("Wollen Sie das Update FSW  starten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Allgemein.UpdateJALLERIXDokumente(m_ds)
        End If
    End Sub

    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        If MsgBox("Wollen Sie die Anlagen importieren RALNOFEN", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            DOX_Allgemein.InsertRALNOFENAnalgen(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Inventory takeover into DOX, confirmed first.
    ''' </summary>
    Private Sub Button34_Click(sender As Object, e As EventArgs) Handles Button34.Click
        If MsgBox("Wollen Sie das Inventar übernehmen", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            DOX_Allgemein.InsertInventarZALROTIX(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Passes the current text of the two import text boxes as read at click time. The values are
    ''' not checked here, so empty boxes are handed on as empty strings.
    ''' </summary>
    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        If MsgBox("Wollen Sie die Daten einfügen/updaten", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.DRARALIO_ImportDokumente(m_ds, tbDraralioImport.Text, tbImportPfadDRARALIO.Text)
        End If
    End Sub
    ''' <summary>
    ''' Reads the same two text boxes as the import button above, so a check run after an import
    ''' sees the same inputs unless the user edits them in between.
    ''' </summary>
    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click
        If MsgBox("Wollen Sie die Daten(Dokumente Kontrollieren?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.DRARALIO_ImportDokumenteUeberpruefung(m_ds, tbDraralioImport.Text, tbImportPfadDRARALIO.Text)
        End If
    End Sub
    ''' <summary>
    ''' Keyword update, confirmed first.
    ''' </summary>
    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        If MsgBox("Wollen Sie die Schlagwörter aktualisieren?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.DRARALIO_Schlagwoerter(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one also passes m_PluginManager along with the data source.
    ''' </summary>
    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click
        If MsgBox("Wollen Sie die Dokumente importieren?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dokumentenmanagement.DokumenteGewerkid216PVA(m_ds, m_PluginManager)
        End If

    End Sub

    ''' <summary>
    ''' Inserts or updates the HGT values, only after Yes.
    ''' </summary>
    Private Sub Button39_Click(sender As Object, e As EventArgs) Handles Button39.Click
        If MsgBox("Wollen Sie die hgts automatisch ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Energiemanagement.DRARALIO_UpdateInsertHGTs(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Apartment assignment import, confirmed first.
    ''' </summary>
    Private Sub Button40_Click(sender As Object, e As EventArgs) Handles Button40.Click
        If MsgBox("Wollen Sie die Wohnungszuweisungen importieren", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.ImportDRARALIOWohnugszuweisungen(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Contract data import, guarded by the same Yes/No confirmation as most handlers in this
    ''' class.
    ''' </summary>
    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click
        If MsgBox("Wollen Sie die Vertragsdaten importieren?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.VELDALIX_ImportDokumente(m_ds)
        End If
    End Sub

End Class
