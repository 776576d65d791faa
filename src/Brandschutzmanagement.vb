' Lists each property's inspection rounds with defect counts and shows which open defects from
' earlier rounds have not yet been carried over into the property's latest round, so the user can
' record those carry-overs. On load the grid columns are built first, then LoadDaten runs its
' queries through the shared data source m_ds and binds a newly built table to the grid.
' cmdZuweisen reads the checkbox column and the comma-separated missing-ID column back from that
' grid and inserts one takeover row per listed defect. A separate shared routine updates
' fire-protection fields from a spreadsheet and uses none of the form's state.
Imports TORTERIO.XMLStructure
Imports TORTERIO.LogHandler
Imports TORTERIO
Imports TORTERIO.BLL
Imports RKVView.BLL
Imports System.Text


Public Class Brandschutzmanagement
    ''' <summary>
    ''' Data source given to the constructor; every query and insert in the form goes through it.
    ''' </summary>
    Dim m_ds As TORTERIODataSource
    Dim m_dt As DataTable


    Public Sub New(ds As TORTERIODataSource)
        InitializeComponent()
        Me.m_ds = ds
        ' With auto-generation off, only the columns added in LoadStruktur are shown, and they are
        ' matched to the bound table through their data property names.
        dgDaten.AutoGenerateColumns = False
    End Sub

    Private Sub Brandschutzmanagement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The columns must exist before LoadDaten binds data, because cmdZuweisen later looks
            ' cells up by these column names.
            LoadStruktur()
            LoadDaten()
        Catch ex As Exception
            LogHandler.ShowError(GetType(Brandschutzmanagement), "Fehler beim Laden " & ex.Message, ex)
        End Try

    End Sub

    Private Sub LoadStruktur()
        Try
            FMCommon.AddTextboxColumnToDG(dgDaten, "colLiegID", "Liegid", "Liegid", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            FMCommon.AddTextboxColumnToDG(dgDaten, "colLiegenschaft", "Liegenschaft", "wirtschaftskoerper", 10, 180, DataGridViewAutoSizeColumnsMode.Fill, True, True, , DataGridViewContentAlignment.MiddleLeft)
            FMCommon.AddTextboxColumnToDG(dgDaten, "colVorh", "Vorhandene Mangel", "vorhMangel", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            FMCommon.AddTextboxColumnToDG(dgDaten, "colBeh", "Behobene Mangel", "behMangel", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            FMCommon.AddTextboxColumnToDG(dgDaten, "colOffene", "Offene Mangel vom ""Letzten"" Rundgang", "offene", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            FMCommon.AddTextboxColumnToDG(dgDaten, "colLetzer", "Anzahl der Offenen Mangel(von den übernommenen) vom ""Letzten"" Rundgang", "MangelletzterRundgang", 10, 140, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            FMCommon.AddTextboxColumnToDG(dgDaten, "colFehlende", "Fehlende MangelIDS", "FehlendeMangelids", 10, 140, DataGridViewAutoSizeColumnsMode.Fill, True, True, , DataGridViewContentAlignment.MiddleLeft)
            FMCommon.AddTextboxColumnToDG(dgDaten, "colNachRundgangID", "NachRundgangID", "nachrundgangid", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, , DataGridViewContentAlignment.MiddleLeft)
            ' The checkbox column has no data property, so its ticks exist only in the grid and
            ' are lost when the grid is bound again.
            FMCommon.AddCheckboxColumnToDG(dgDaten, "colCHK", "", "", 25, DataGridViewAutoSizeColumnsMode.None, False, True)
        Catch ex As Exception
            LogHandler.ShowError(GetType(Brandschutzmanagement), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try

    End Sub

    Private Sub LoadDaten()
        Try
            Dim mSQL As String

            mSQL = ""
            ' Returns one row per round with two counts: all defects of that round and the fixed
            ' ones (behoben=1). The left join plus "liegid is not null" drops rounds without a
            ' matching property.
            mSQL = mSQL & "select lieg.wirtschaftskoerper,lieg.liegid,rund.*," & vbNewLine
            mSQL = mSQL & "(select COUNT(*) from T_Brandschutzbuch_Rundgangmangel where T_Brandschutzbuch_Rundgangmangel.refidrundgang= rund.autoid) as cntVorhanden" & vbNewLine
            mSQL = mSQL & " ,(select COUNT(*) from T_Brandschutzbuch_Rundgangmangel where T_Brandschutzbuch_Rundgangmangel.refidrundgang= rund.autoid and T_Brandschutzbuch_Rundgangmangel.behoben=1) as cntBehoben" & vbNewLine
            mSQL = mSQL & "from t_brandschutzbuch_rundgang rund" & vbNewLine
            mSQL = mSQL & "left join T_LIEGENSCHAFT lieg on lieg.LIEGID = rund.rkv_id" & vbNewLine
            mSQL = mSQL & "where 1=1 and liegid is not null" & vbNewLine
            mSQL = mSQL & " order by lieg.LIEGID" & vbNewLine

            Dim mDt As DataTable
            mDt = m_ds.RunQuery(mSQL)

            ' The columns are added without a type, so they are String columns and the counts are
            ' stored as text.
            Dim mDtOutput As New DataTable
            mDtOutput.Columns.Add("LiegID")
            mDtOutput.Columns.Add("Wirtschaftskoerper")
            mDtOutput.Columns.Add("vorhMangel")
            mDtOutput.Columns.Add("behMangel")
            mDtOutput.Columns.Add("offene")
            mDtOutput.Columns.Add("MangelLetzterRundgang")
            mDtOutput.Columns.Add("FehlendeMangelids")
            mDtOutput.Columns.Add("NachRundgangid")

            Dim mDic As Dictionary(Of String, DataRow)
            mDic = New Dictionary(Of String, DataRow)

            'zusammenrechnen der Liegenschaften
            '--------------------------------------------------------

            For Each row As DataRow In mDt.Rows
                ' Sums the per-round counts per property, e.g. two rounds with 3 and 5 defects, of
                ' which 1 and 2 are fixed, give vorhMangel 8 and behMangel 3.
                If mDic.ContainsKey(row.Item("liegid")) Then
                    Dim myRow As DataRow
                    myRow = mDic.Item(row.Item("liegid"))
                    mDic.Remove(row.Item("liegid"))

                    myRow.Item("liegid") = row.Item("liegid")
                    myRow.Item("wirtschaftskoerper") = row.Item("wirtschaftskoerper")
                    myRow.Item("vorhMangel") = myRow.Item("vorhMangel") + row.Item("cntVorhanden")
                    myRow.Item("behMangel") = myRow.Item("behMangel") + row.Item("cntBehoben")
                    mDic.Add(row.Item("liegid"), myRow)
                Else

                    Dim mr As DataRow
                    ' Rows kept in mDic are only accumulators and are never added to mDtOutput;
                    ' the second loop copies them into the rows that are actually shown.
                    mr = mDtOutput.NewRow
                    mr.Item("liegid") = row.Item("liegid")
                    mr.Item("wirtschaftskoerper") = row.Item("wirtschaftskoerper")
                    mr.Item("vorhMangel") = row.Item("cntVorhanden")
                    mr.Item("behMangel") = row.Item("cntBehoben")
                    mDic.Add(row.Item("liegid"), mr)

                End If
            Next
            '---------------------------------------------------------------

            'für die Liegenschaft:
            '----------------------------------------------------------------
            For Each mCurrentRow As DataRow In mDic.Values
                ' Doubling single quotes lets the ID sit inside the quoted SQL literals built
                ' below.
                Dim mLiegID As String = Replace(mCurrentRow.Item("liegid").ToString, "'", "''")
                Dim msql2 As String
                msql2 = ""
                msql2 = msql2 & "select uebernahme.*,mangel.* " & vbNewLine
                msql2 = msql2 & "from T_Brandschutzbuch_RundgangMangelUebernahme uebernahme" & vbNewLine
                msql2 = msql2 & "left join T_Brandschutzbuch_RundgangMangel mangel on mangel.AutoID = uebernahme.MangelID" & vbNewLine
                ' The latest round is the property's round with the highest autoid. This counts
                ' takeovers into that round whose defect is still open, with a null behoben
                ' treated as open.
                msql2 = msql2 & "where NachRundgangID in (select top 1 autoid from t_brandschutzbuch_rundgang where rkv_id='" & mLiegID & "' order by autoid desc)" & vbNewLine
                msql2 = msql2 & "  and  (mangel.behoben is null or mangel.behoben = 0)" & vbNewLine

                Dim dtUebernommen As DataTable
                dtUebernommen = m_ds.RunQuery(msql2)
                Dim mAnzahlUenommeneMangel As Integer
                mAnzahlUenommeneMangel = dtUebernommen.Rows.Count
                Dim mListeUe As New List(Of String)
                For Each ue As DataRow In dtUebernommen.Rows
                    mListeUe.Add(ue.Item("mangelid"))
                Next

                Dim sqlOffen As String
                sqlOffen = ""
                sqlOffen = sqlOffen & "  select *" & vbNewLine
                sqlOffen = sqlOffen & "from T_Brandschutzbuch_RundgangMangel mangel" & vbNewLine
                ' Counts open defects recorded directly on the latest round, as opposed to ones
                ' carried into it.
                sqlOffen = sqlOffen & "where RefIDRundgang in (select top 1 autoid from t_brandschutzbuch_rundgang where rkv_id='" & mLiegID & "' order by autoid desc)" & vbNewLine
                sqlOffen = sqlOffen & "  and (mangel.behoben is null or mangel.behoben = 0)  " & vbNewLine
                Dim dtOffen As DataTable
                dtOffen = m_ds.RunQuery(sqlOffen)

                Dim mAnzahlOffeneMangel As Integer
                mAnzahlOffeneMangel = dtOffen.Rows.Count

                Dim mSQLneueRundgangId As String
                mSQLneueRundgangId = "select top 1 autoid from t_brandschutzbuch_rundgang where rkv_id='" & mLiegID & "' order by autoid desc"
                ' The autoid of the latest round feeds the NachRundgangID column. Rows(0) has a
                ' row here because every property in mDic came from at least one round.
                Dim mNeueRundgangID As Integer = m_ds.RunQuery(mSQLneueRundgangId).Rows(0).Item("autoid")


                Dim mSQLAlleNeuen As String
                mSQLAlleNeuen = ""
                mSQLAlleNeuen = mSQLAlleNeuen & "  select *" & vbNewLine
                mSQLAlleNeuen = mSQLAlleNeuen & "from T_Brandschutzbuch_RundgangMangel mangel" & vbNewLine
                mSQLAlleNeuen = mSQLAlleNeuen & "  where  (mangel.behoben is null or mangel.behoben = 0)  " & vbNewLine
                ' Collects open defects from every earlier round of the property, meaning all its
                ' rounds except the latest one.
                mSQLAlleNeuen = mSQLAlleNeuen & "and RefIDRundgang in (select AutoID from T_Brandschutzbuch_Rundgang where rkv_id='" & mLiegID & "')"
                mSQLAlleNeuen = mSQLAlleNeuen & "and RefIDRundgang not in (select top 1 autoid from t_brandschutzbuch_rundgang where rkv_id='" & mLiegID & "' order by autoid desc)" & vbNewLine

                Dim dtAlle As DataTable
                dtAlle = m_ds.RunQuery(mSQLAlleNeuen)

                Dim mliste As String = ""

                Dim neuListe As New List(Of String)


                ' Open earlier defects that have no takeover into the latest round form the
                ' missing list, e.g. open 11, 12 and 15 with 12 taken over give "11,15,", always
                ' ending in a comma.
                For Each alleRow As DataRow In dtAlle.Rows
                    If mListeUe.Contains(alleRow.Item("autoid")) = False Then
                        neuListe.Add(alleRow.Item("autoid"))
                        mliste = mliste & alleRow.Item("autoid") & ","
                    End If
                Next


                ' Builds the displayed row from the summed counts plus the per-property results of
                ' the queries above.
                Dim newMangel As DataRow
                newMangel = mDtOutput.NewRow
                newMangel.Item("liegid") = mCurrentRow.Item("liegid")
                newMangel.Item("wirtschaftskoerper") = mCurrentRow.Item("wirtschaftskoerper")
                newMangel.Item("vorhMangel") = mCurrentRow.Item("vorhMangel")
                newMangel.Item("behMangel") = mCurrentRow.Item("behMangel")
                newMangel.Item("offene") = mAnzahlOffeneMangel
                newMangel.Item("MangelletzterRundgang") = mAnzahlUenommeneMangel
                newMangel.Item("FehlendeMangelids") = mliste
                newMangel.Item("nachrundgangid") = mNeueRundgangID
                mDtOutput.Rows.Add(newMangel)
            Next

            ' Binding replaces the grid's rows, so all checkbox ticks start cleared.
            dgDaten.DataSource = mDtOutput


        Catch ex As Exception
            LogHandler.ShowError(GetType(Brandschutzmanagement), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub


    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdZuweisen_Click(sender As Object, e As EventArgs) Handles cmdZuweisen.Click
        Try
            If MsgBox("Wollen Sie wirklich zuweisen?", vbYesNo + vbQuestion) = vbYes Then
                For Each dgRow As DataGridViewRow In dgDaten.Rows
                    ' Only rows ticked in the unbound checkbox column are processed.
                    If dgRow.Cells("colCHK").Value = True Then

                        ' Splitting on "," leaves an empty last element because of the trailing
                        ' comma, so the loop stops at Length - 2. For example "11,15," gives three
                        ' parts and handles indices 0 and 1, while an empty list gives one part
                        ' and runs no iterations.
                        Dim mSplitter() As String = dgRow.Cells("colFehlende").Value.ToString.Split(",")
                        For i As Integer = 0 To mSplitter.Length - 2

                            ' The defect's own round becomes VonRundgangID, so each takeover
                            ' records both the round the defect comes from and the round it goes
                            ' to.
                            Dim mSQL As String = "select RefIDRundgang from T_Brandschutzbuch_RundgangMangel where autoid=" & CLng(mSplitter(i))

                            Dim mRefRundgang As Integer
                            mRefRundgang = m_ds.RunQuery(mSQL).Rows(0).Item("refidrundgang")
                            Dim mInsert As New BLL.InsertUpateManager(m_ds, "T_Brandschutzbuch_RundgangMangelUebernahme")
                            mInsert.AddDataParameter("VonRundgangID", mRefRundgang)
                            ' The target round is the latest-round ID captured when the grid was
                            ' loaded, not one read again at this moment.
                            mInsert.AddDataParameter("NachrundgangID", dgRow.Cells("colNachrundgangID").Value)
                            mInsert.AddDataParameter("Mangelid", mSplitter(i))
                            mInsert.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                            mInsert.AddDataParameter("crdat", Now)
                            mInsert.PerformInsert()

                        Next
                    End If
                Next
                ' The grid is not reloaded here. Once LoadDaten runs again, the assigned defects
                ' count toward MangelLetzterRundgang and leave FehlendeMangelids, as long as the
                ' latest round is still the same.
                MsgBox("durch")
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(Brandschutzmanagement), "Fehler beim Zuweisen " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ticks every grid row so a single Zuweisen click processes all properties.
    ''' </summary>
    Private Sub AlleMarkierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlleMarkierenToolStripMenuItem.Click
        For Each dgRow As DataGridViewRow In dgDaten.Rows
            dgRow.Cells("colCHK").Value = True
        Next
    End Sub

    Private Sub KeineMarkierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KeineMarkierenToolStripMenuItem.Click
        For Each dgRow As DataGridViewRow In dgDaten.Rows
            dgRow.Cells("colCHK").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Reads a fixed spreadsheet through late-bound Excel automation and writes building class and
    ''' two flags into t_brandschutz for each data row, matched by property and object ID.
    ''' </summary>
    Public Shared Sub BrandschutzImportGebauedeklasse(ds As TORTERIODataSource)
        Dim objExcel
        Try
            Dim strFileName As String = "C:\Temp\Import-Liste_GKAMSB.xlsx"

            objExcel = CreateObject("Excel.Application")
            objExcel.Visible = True
            objExcel.Workbooks.Open(strFileName)

            Dim wkbCurBook = objExcel.Workbooks(1)
            Dim wksCurSheet = objExcel.Worksheets(1)
            Dim rngData = wksCurSheet.Range("A1")
            ' Value2 copies the whole fixed range into a 1-based two-dimensional array, which is
            ' why Excel can be closed before the loop runs.
            Dim AllValues As Array = wksCurSheet.Range("A1:F350").Value2

            Dim UBound1 As Integer
            Dim LBound1 As Integer
            UBound1 = UBound(AllValues, 1)
            LBound1 = LBound(AllValues, 1)
            Dim UBound2 As Integer
            Dim LBound2 As Integer
            UBound2 = UBound(AllValues, 2)
            LBound2 = LBound(AllValues, 2)

            Dim Anzahl_Zeilen As Integer
            Dim Anzahl_Spalten As Integer
            Anzahl_Zeilen = UBound1 - LBound1 + 1
            Anzahl_Spalten = UBound2 - LBound2 + 1
            objExcel.Quit()

            Dim liegID As String = ""
            Dim objektid As String = ""


            ' Starts at 2 to skip the header row; with A1:F350 and 1-based bounds, Anzahl_Zeilen
            ' is 350.
            For iRow = 2 To Anzahl_Zeilen
                ' Column 1 holds the key. Its first four characters, left-padded with zeros to
                ' six, give liegID and its last character, prefixed with "00", gives objektid,
                ' e.g. "12345" gives "001234" and "005".
                liegID = Strings.Right("000000" + Strings.Left(AllValues(iRow, 1), 4), 6)
                objektid = "00" & Strings.Right(AllValues(iRow, 1), 1)

                Dim mlPlotUpdate As New BLL.InsertUpateManager(ds, "t_brandschutz")
                mlPlotUpdate.AddDataParameter("BS_Gebaudeklasse", AllValues(iRow, 3))
                ' A flag parameter is added only when its cell equals "x", so otherwise that
                ' column is left unchanged by the update.
                If AllValues(iRow, 4) = "x" Then
                    mlPlotUpdate.AddDataParameter("BS_Augenmerk", 4)
                End If
                If AllValues(iRow, 5) = "x" Then
                    mlPlotUpdate.AddDataParameter("BS_Sonderbauwerk", 5)
                End If
                ' The update is limited to rows matching both liegid and objekt_id.
                mlPlotUpdate.AddWhereParameter("liegid", liegID)
                mlPlotUpdate.AddWhereParameter("objekt_id", objektid)
                mlPlotUpdate.PerformUpdate()
            Next
            objExcel.Quit()
            MsgBox("Update erfolgreich")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Mietflaechenmanagement), "Fehler beim Import der Areale und Mieter " & vbNewLine & ex.Message, ex)
            objExcel.Quit()
        End Try

    End Sub
End Class
