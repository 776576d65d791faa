' Runs one-off data imports and adjustments from the buttons of a plug-in control. Most click
' handlers show a Yes/No message box and, on Yes, pass the shared data source m_ds to a static
' routine of a management class; the document handlers also pass m_PluginManager, which is only
' set in the Load handler, so they rely on Load having run first. Several handlers wrap their call
' in Try/Catch and report failures through LogHandler.ShowError. BeginnFileToTable copies a
' semicolon-separated file from ImportPfad into a staging table whose columns come from the file's
' first line. GetDatatableFromCSV_Personal instead maps a personnel file onto a fixed set of
' DataTable columns after KontrolleUeberschrift_PersImport has checked its header.
Imports System.IO
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Text

Partial Public Class DMMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC
#Region "Declarations"
    ''' <summary>
    ''' Title text shown in the header control built by LoadHeader.
    ''' </summary>
    Public Const ProvidedName As String = "Datenmanipulation"
    ''' <summary>
    ''' File name that BeginnFileToTable combines with ImportPfad to locate the file it imports.
    ''' </summary>
    Private m_FilenamePersonendaten As String = "Mappe1_Teldaten.csv"
    Private m_TabellennameFuerImport_Person As String = "IMPORT_Personendaten"
    Private m_FilenameGrundstuecke As String = "ImportGrundstuecke.csv"
#End Region
    ''' <summary>
    ''' InitializeComponent runs first so the designer controls exist. Then m_ds is resolved once
    ''' from the active project, using the data source name in My.Settings.DataSource, and it is
    ''' reused by the handlers below that need database access.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        m_ds = TORTERIO.XMLStructure.XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
    End Sub

    ''' <summary>
    ''' Copies the plug-in manager into m_PluginManager when the control loads. cmdDocs, the other
    ''' document handlers and cmdPfadLiegenschaft read this field, so they depend on Load having
    ''' happened.
    ''' </summary>
    Private Sub DMMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        m_PluginManager = Me.PlugInManager
    End Sub

#Region "Header"
    ''' <summary>
    ''' Creates a header control, adds it to panTop and docks it to fill that panel. Its title comes
    ''' from ProvidedName, and report buttons are hidden.
    ''' </summary>
    Private Sub LoadHeader()
        Dim hdr As New TORTERIO.PlugInLib.ucHeader()
        panTop.Controls.Add(hdr)
        hdr.Title = ProvidedName
        hdr.ShowReports = False
        hdr.Dock = DockStyle.Fill
    End Sub

    Private Sub cmdKombiWeist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKombiWeist.Click
        ' Shared pattern in this region: the import only runs when the user answers Yes, and any
        ' other answer leaves the data untouched.
        If MsgBox("wollen Sie die Daten wirklich übernehmen", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Energiemanagement.Datenimport(m_ds)
        End If
    End Sub

    Private Sub cmdAbfallUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbfallUpdate.Click
        ' The prompt is split over two lines by vbCrLf. Only Yes starts the waste-officer import.
        If MsgBox("Mit diesem Import werden die Abfallbeauftagten auf Jahresabhängigkeit gestellt" & vbCrLf & "Von Summeneingabe", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Abfallmanagement.AbfallbeauftragterImport(m_ds)
        End If
    End Sub

    Private Sub tabimportKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The returned MsgBoxResult is not evaluated, so no action follows either answer.
        MsgBox("Wollen Sie die Schlüsselnr. wirklich ändern?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
    End Sub

    Private Sub bSchliessplan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSchliessplan.Click
    End Sub

    ''' <summary>
    ''' Connection check: it connects with the I96XVerbindungstest connection string, reads the
    ''' Outstations table into a DataTable and shows the row count. SqlDataAdapter.Fill opens and
    ''' closes a closed connection by itself, so no explicit Open is needed. A bad connection string
    ''' or an unreachable server ends up in the Catch.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try


            Dim connectionString As String = My.Settings.I96XVerbindungstest
            Dim mysqlConnection As New SqlClient.SqlConnection(connectionString)

            Dim SQL As String = "select * from Outstations"

            Dim mySqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL, mysqlConnection)
            Dim MYadapter As New SqlClient.SqlDataAdapter
            MYadapter.SelectCommand = mySqlCommand

            Dim dtResult As New DataTable
            MYadapter.Fill(dtResult)
            ' Showing the row count shows that the query ran and returned data, even when the
            ' count is zero.
            MsgBox(dtResult.Rows.Count)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), " " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs without confirmation and without a Try block. An exception from the document routine
    ''' therefore reaches the WinForms event handling instead of LogHandler.
    ''' </summary>
    Private Sub cmdDocs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDocs.Click
        Dokumentenmanagement.DokumtenToDatabase(m_ds, m_PluginManager)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MsgBox("Telrelor import starten?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Liegenschaftsmanagement.ImportLiegenschaftenTelrelor(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Show is modeless and returns at once, so this control stays usable while the fire-protection
    ''' form is open.
    ''' </summary>
    Private Sub cmdBrandschutz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrandschutz.Click
        Dim mBrandschutzManag = New Brandschutzmanagement(m_ds)
        mBrandschutzManag.StartPosition = FormStartPosition.CenterParent
        mBrandschutzManag.Show()
    End Sub

    ''' <summary>
    ''' Starts the personnel routine straight away, with no confirmation prompt.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Personalmanagement.PesZalsavex(m_ds)
    End Sub

    Private Sub cmdImportMagStRaltelix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportMagStRaltelix.Click
        If MsgBox("Import für Mag. St. Pölten starten", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Energiemanagement.DatenimportMagValdeTo(m_ds)
        End If
    End Sub

    Private Sub cmdDokUnterschriften_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDokUnterschriften.Click
        Try
            If MsgBox("Dokumentenimport von den Unterschriften starten?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Dokumentenmanagement.DokumenteUnterschriften(m_ds, m_PluginManager)
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdKunstgueterImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKunstgueterImport.Click
        Try
            If MsgBox("Kunstgüterimport von Verzeichnis in Datenbank starten?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Dokumentenmanagement.DokumenteKunstgueterImport(m_ds, m_PluginManager)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)

        End Try
    End Sub

    Private Sub cmdDokGroesse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDokGroesse.Click
        Try
            If MsgBox("Auslesen der Dateigröße aller Dokumente starten", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Dokumentenmanagement.DokumenteGroesse(m_ds, m_PluginManager)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)

        End Try
    End Sub

    Private Sub cmdMieter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMieter.Click
        If MsgBox("Wollen Sie die Daten wirklich abgleichen (Mieter,Areal)", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Mietflaechenmanagement.MieterZuw(m_ds)
        End If
    End Sub

    Private Sub cmdLiegSolvalix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLiegSolvalix.Click
        If MsgBox("Wollen Sie die ÖBB-Daten importieren", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Liegenschaftsmanagement.ImportLiegenschaftenSolvalix(m_ds)
        End If

    End Sub

    Private Sub cmdImportLiegSparkasseOOE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportLiegSparkasseOOE.Click
        If MsgBox("Wollen Sie die Daten wirklich importieren ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Liegenschaftsmanagement.ImportLiegenschaftTelreviaOOE(m_ds)

        End If
    End Sub

    Private Sub cmdImportAnlagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportAnlagen.Click
        If MsgBox("import Anlagen ÖBB starten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Anlagenmanagement.ImportAnlagenSOLVALIX(m_ds)
        End If
    End Sub

    Private Sub cmdUpdateSOLVALIXLiegid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateSOLVALIXLiegid.Click
        If MsgBox("Liegid übernehemen", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Allgemein.UpdateLIEGID(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Hosts ucKostenanzeige, docked to fill, on a plain 900 by 900 form. ShowDialog blocks until
    ''' the user closes that form. Dispose is called afterwards because a form shown with ShowDialog
    ''' is hidden rather than disposed when it closes.
    ''' </summary>
    Private Sub cmdKostenanzeige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKostenanzeige.Click
        Dim tform As New Form
        Dim tControl As ucKostenanzeige = New ucKostenanzeige(m_ds)
        tControl.Dock = DockStyle.Fill
        tform.Controls.Add(tControl)
        tform.Height = 900
        tform.Width = 900
        tform.StartPosition = FormStartPosition.CenterParent
        tform.ShowDialog()
        tform.Dispose()
    End Sub

    Private Sub cmdProcessDokumenteZuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcessDokumenteZuw.Click
        If MsgBox("Übernahme der Dokumente aus dem Vertragsmanagement in die Zuweisungstabelle", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Prozessdokumente.ProzessdokumetenDocZuweisung(m_ds)
        End If
    End Sub

    Private Sub cmdBucherImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBucherImport.Click
        If MsgBox("Wollen sie die Büchermanagement daten importieren, LORVEMEX", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Buechermanagement.BuechermanagmentImport(m_ds)
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If MsgBox("Kategorien büchermanagement lorvemex nachziehen", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Buechermanagement.BuechermanagmentKategorienNachziehen(m_ds)
        End If
    End Sub

    Private Sub cmdPersSparkasse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPersSparkasse.Click
        Try
            If MsgBox("Übernahme der SparkassenPersdaten", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Personalmanagement.PersRenreDex(m_ds)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)

        End Try
    End Sub

    Private Sub cmdEnergieRaltelix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnergieRaltelix.Click
        Try


            If MsgBox("RSE- Geräte bei Mag. St.Pölten nachziehen", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then

                Energiemanagement.DatenRSEMagValdeTo(m_ds)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)

        End Try
    End Sub

    Private Sub cmdImportVertraege_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportVertraege.Click
        If MsgBox("Übernahme der Sparkassen ÖO Verträge", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then

            Prozessdokumente.ProzessdokumetenImportVertraege(m_ds)
        End If
    End Sub

    Private Sub cmdFiktiveLiegenschaft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiktiveLiegenschaft.Click
        If MsgBox("Dokumente/Verträge von fiktiver Liegenschaft in fixedpath", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Prozessdokumente.ProzessdokumetenFiktiveLiegenschaftToFixedpath(m_ds)

        End If
    End Sub

    ''' <summary>
    ''' Asks the plug-in manager for a path and opens it in Explorer. CStr turns a Nothing result
    ''' into an empty string, so a missing answer takes the message branch instead of failing.
    ''' </summary>
    Private Sub cmdPfadLiegenschaft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPfadLiegenschaft.Click
        Try
            Dim tPath = CStr(m_PluginManager.QueryInformation("000977", "FMS Baum", "objman"))
            If tPath <> String.Empty Then
                Process.Start("explorer.exe", tPath)
            Else
                MsgBox("Keine Liegenschaft im FMS-Baum gefunden", MsgBoxStyle.Information)

            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdImportFirmenSparkasse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportFirmenSparkasse.Click
        Try
            If MsgBox("Firmenverwaltung Import Sparkasse OÖ starten/Verwalter?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Firmenverwaltung.FirmenimportSparkasse(m_ds)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)

        End Try
    End Sub

    Private Sub cmdImportFirmenSparkasseEigentuemer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportFirmenSparkasseEigentuemer.Click
        Try
            If MsgBox("Firmenverwaltung Import Sparkasse OÖ starten/Eigentuemer?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Firmenverwaltung.FirmenimportEigentuemerSparkasse(m_ds)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)

        End Try
    End Sub

    Private Sub cmdFirmeToPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFirmeToPerson.Click
        Try
            If MsgBox("Wollen Sie die Firmen zu den Personen importieren?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Firmenverwaltung.FirmenToPersonalImport(m_ds)

            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)

        End Try
    End Sub

    Private Sub cmdFirmenNachziehen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFirmenNachziehen.Click
        Try
            If MsgBox("Wollen Sie die Firmen nachziehen?" & vbCrLf & "die zugewiesen wurden aber man keine berechtigung hat", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Firmenverwaltung.FirmenNachziehen(m_ds)

            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler " & vbCrLf & ex.Message, ex)

        End Try
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If MsgBox("Einspielen der Kostenstellen Lormetia", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Kostenstellenmanagement.KostenstellenLormetia(m_ds)
        End If
    End Sub

    ''' <summary>
    ''' Starts the import at once, with no confirmation prompt.
    ''' </summary>
    Private Sub cmdImportAnsfelden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportAnsfelden.Click
        Allgemein.ImmportGemDatDatenQuabeno(m_ds)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Import Liegenschaften Telrelor", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Liegenschaftsmanagement.ImportLiegenschaftenTelrelorTeil2(m_ds)

        End If
    End Sub

    ''' <summary>
    ''' Also runs without a confirmation prompt, unlike the Telrelor import on Button8.
    ''' </summary>
    Private Sub cmdImportSteyrLieg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportSteyrLieg.Click

        Liegenschaftsmanagement.ImportLiegenschaftenTelrelorTeil3Grundstuecke(m_ds)
    End Sub


#End Region

    ''' <summary>
    ''' The getter returns the fixed folder C:\temp\ImportFiles. BeginnFileToTable checks that this
    ''' folder exists and combines it with the file name.
    ''' </summary>
    Public Property ImportPfad() As String
        Get
            Return "C:\temp\ImportFiles"
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Starts the CSV-to-staging-table import using the shared data source.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        BeginnFileToTable(m_ds)
    End Sub

    Private Sub BeginnFileToTable(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Try
            If ImportPfad <> String.Empty AndAlso Directory.Exists(ImportPfad) Then

                Dim tPath = Path.Combine(ImportPfad, m_FilenamePersonendaten)
                If File.Exists(tPath) Then

                    Dim allLines = File.ReadAllLines(tPath, Encoding.Default)
                    Dim tKeyCollection As New Dictionary(Of String, Integer)
                    Dim i As Integer = 1
                    For Each tZeile In allLines
                        Dim tAufteilung = tZeile.Split(";"c)
                        If i = 1 Then
                            Dim tIndex = 1
                            For Each tElement In tAufteilung
                                ' Dictionary.Add throws on a repeated header name, for example
                                ' "Name;name". The Catch then reports it before the drop runs, so
                                ' the existing table survives.
                                tKeyCollection.Add(tElement.ToLower, tIndex)
                                tIndex += 1
                            Next
                            ' The table is rebuilt on every run, so its columns always follow
                            ' the current file's header and rows from an earlier import are
                            ' discarded. On the first run there is no table to drop yet.
                            Dim tDropCommand = "drop table if exists DI.CSV_PersonenImport"
                            ds.ExcecuteNonQuery(tDropCommand)
                            Dim tCreateCommand As String = "create table DI.CSV_PersonenImport ("
                            For Each tKeyname In tKeyCollection.Keys
                                ' Any ] in a header name is doubled before the name is bracketed,
                                ' so a name such as a]b becomes [a]]b] and stays a single
                                ' identifier. Every column is nvarchar(max) NULL, so values are
                                ' stored as text.
                                tCreateCommand += vbCrLf & "[" & tKeyname.Replace("]", "]]") & "]" & " nvarchar(max) NULL,"
                            Next
                            ' Removes the comma left after the last column definition, so the
                            ' statement ends with a complete column list before the closing
                            ' parenthesis.
                            tCreateCommand = tCreateCommand.TrimEnd(","c)
                            tCreateCommand += ")"
                            ds.ExcecuteNonQuery(tCreateCommand)
                        Else

                            ' A new manager is built for each data line, filled only from that
                            ' line's fields, and PerformInsert then writes one row. With header
                            ' "PNR;Ort" and line "42;Abc", pnr gets "42" and ort gets "Abc".
                            Dim tInsertmanager As New InsertUpateManager(ds, "DI.CSV_PersonenImport")

                            For Each tKeyName In tKeyCollection.Keys
                                ' Positions were stored 1-based, so 1 is subtracted to index the
                                ' split array. A line with fewer fields than the header throws
                                ' IndexOutOfRangeException here.
                                tInsertmanager.AddDataParameter(tKeyName, tAufteilung(tKeyCollection(tKeyName) - 1))
                            Next
                            tInsertmanager.PerformInsert()
                        End If
                        ' Counts lines, so that only the first line is treated as the header.
                        i += 1
                    Next
                End If
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler beim Einlesen des Files " & vbCrLf & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns a DataTable with thirteen fixed text columns, filled from a semicolon-separated
    ''' personnel file. A first pass reads only the header line and validates it. A second pass
    ''' skips that line and maps each later line by column name. On a failed header check or any
    ''' exception it returns Nothing, so callers have to test the result.
    ''' </summary>
    Private Function GetDatatableFromCSV_Personal(ByVal tFileString As String) As DataTable


        Try


            Dim tIndex = 1
            Dim myDataTable As New DataTable
            myDataTable.Columns.Add("PNR")
            myDataTable.Columns.Add("DVERNR")
            myDataTable.Columns.Add("Ident")
            myDataTable.Columns.Add("FNAM")
            myDataTable.Columns.Add("VNAM")
            myDataTable.Columns.Add("DSTNRZK")
            myDataTable.Columns.Add("DSTNRZ")
            myDataTable.Columns.Add("PersType")
            myDataTable.Columns.Add("Email")
            myDataTable.Columns.Add("Klappe")
            myDataTable.Columns.Add("Handy")
            myDataTable.Columns.Add("ATITK")
            myDataTable.Columns.Add("ATITL")


            Dim allLines = File.ReadAllLines(tFileString, Encoding.Default)
            Dim tHeader As New Dictionary(Of String, Integer)

            For Each tZeile In allLines

                ' tIndex serves both as the first-line flag and as the column counter. After the
                ' header loop it is above 1, so the next line reaches Exit For and the first pass
                ' ends after one line.
                If tIndex = 1 Then
                    'kontrolle ob alle zeilen vorhanden sind
                    If KontrolleUeberschrift_PersImport(tZeile) = False Then
                        MsgBox("Bitte kontrollieren Sie das Importfile.", MsgBoxStyle.Information)
                        Return Nothing
                    End If
                    Dim tAufteilung As String() = tZeile.Split(";"c)
                    For Each tHeaderbez In tAufteilung
                        tHeader.Add(tHeaderbez.ToLower, tIndex)
                        tIndex = tIndex + 1
                    Next
                Else
                    Exit For
                End If

            Next

            Dim tID As Integer = 1
            For Each tZeile In allLines
                If tID > 1 Then
                    With myDataTable
                        Dim tDataRow = .NewRow
                        Dim tAufteilung As String() = tZeile.Split(";"c)
                        ' The personnel number has its spaces removed, is prefixed with ten zeros
                        ' and cut to its rightmost seven characters. For example, "12 34" becomes
                        ' "0001234" and "123456789" becomes "3456789".
                        tDataRow("pnr") = Strings.Right("0000000000" & tAufteilung(tHeader("pnr") - 1).ToString.Replace(" ", ""), 7)
                        ' The other fields are looked up by lowercased header name. A header
                        ' without ident, dvernr or another of these names throws
                        ' KeyNotFoundException, which the Catch turns into a logged error and a
                        ' return of Nothing. Column lookup in a DataTable ignores case, so "ident"
                        ' matches the "Ident" column.
                        tDataRow("ident") = tAufteilung(tHeader("ident") - 1)
                        tDataRow("DVERNR") = tAufteilung(tHeader("dvernr") - 1)
                        tDataRow("FNAM") = tAufteilung(tHeader("fnam") - 1)
                        tDataRow("VNAM") = tAufteilung(tHeader("vnam") - 1)
                        tDataRow("DSTNRZK") = tAufteilung(tHeader("dstnrzk") - 1)
                        tDataRow("DSTNRZ") = tAufteilung(tHeader("dstnrz") - 1)
                        tDataRow("Perstype") = tAufteilung(tHeader("perstype") - 1)
                        tDataRow("email") = tAufteilung(tHeader("email") - 1)
                        tDataRow("Klappe") = tAufteilung(tHeader("klappe") - 1)
                        tDataRow("Handy") = tAufteilung(tHeader("handy") - 1)
                        tDataRow("ATITK") = tAufteilung(tHeader("atitk") - 1)
                        tDataRow("ATITL") = tAufteilung(tHeader("atitl") - 1)
                        .Rows.Add(tDataRow)
                    End With

                End If
                ' tID counts lines in the second pass, so that only the header line is skipped.
                tID = tID + 1
            Next
            Return myDataTable
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler beim Umwandlen von CSV in Datatable", ex)
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Counts the header fields whose lowercased text is pnr, vnam, dstnrzk or fnam, and returns
    ''' True only when that count is exactly 4. Because fields are counted rather than distinct
    ''' names, "pnr;pnr;vnam;fnam" passes, while the four names plus a second "fnam" give 5 and
    ''' fail.
    ''' </summary>
    Private Function KontrolleUeberschrift_PersImport(ByVal tZeile As String)
        Try


            Dim tIndex As Integer = 0
            Dim tAufteilung As String() = tZeile.Split(";"c)
            For Each tHeaderbez In tAufteilung
                If tHeaderbez.ToLower = "pnr" OrElse tHeaderbez.ToLower = "vnam" OrElse tHeaderbez.ToLower = "dstnrzk" OrElse tHeaderbez.ToLower = "fnam" Then
                    tIndex = tIndex + 1
                End If
            Next
            If tIndex = 4 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            LogHandler.ShowError(GetType(DMMain), "Fehler bei der Kontrolle " + vbCrLf + ex.Message, ex)
        End Try
    End Function

End Class
