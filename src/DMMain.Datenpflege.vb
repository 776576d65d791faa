' Maintenance actions for the plug-in's data: each button asks for a Yes/No confirmation, then
' either passes the shared dataset m_ds to an import or update routine elsewhere or queries and
' writes m_ds directly. Two routines work directly here: one copies one template object's
' responsible-person categories to every object, and one closes date ranges in the reference-size
' assignments. The control's Dispose override also lives in this partial class.
Imports TORTERIO.XMLStructure
Imports CommonUIControls
Imports RKVView.BLL
Imports System.Windows.Forms

Partial Public Class DMMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    ''' <summary>
    ''' Button43 has two Click handlers, this one and Button43_ObjektverantwortlicheHinzufuegen, so
    ''' one click raises both confirmation prompts, each answered on its own.
    ''' </summary>
    Private Sub Button43_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button43.Click

        If MsgBox("Wollen Sie die Büchermanagementdaten importieren, LROOE", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The path typed in tbimportBuchDraralio is passed to the import routine as entered.
            Buechermanagement.BuechermanagmentImportDRARALIO(m_ds, tbimportBuchDraralio.Text)
        End If

    End Sub


    Private Sub Button43_ObjektverantwortlicheHinzufuegen(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button43.Click
        If MsgBox("Wollen Sie die Objekverantwortlichen hinzufügen", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' The categories of the object with the fixed RKVID 'P00005-001' serve as the template
            ' copied to all objects.
            Dim tblSource As DataTable = m_ds.RunQuery("SELECT Kategorie, Beschreibung FROM T_OBJEKT_VERANTWORTLICHE WHERE RKVID='P00005-001'")

            Dim tblObjekte As DataTable = m_ds.RunQuery("SELECT LIEGID, OBJID FROM T_OBJEKT")
            ' Loaded once before the loops; rows inserted below are not added to this table, so
            ' the existence check sees only entries present at the start.
            Dim tblDestinaton As DataTable = m_ds.RunQuery("SELECT RKVID, Kategorie, Beschreibung, PNR FROM T_OBJEKT_VERANTWORTLICHE")
            Dim InsertUpateManager As TORTERIO.BLL.InsertUpateManager
            For Each rowObject As DataRow In tblObjekte.Rows
                For Each rowSource As DataRow In tblSource.Rows
                    ' An object's RKVID is LIEGID and OBJID joined by a hyphen; a category is
                    ' inserted only when that object has no entry with the same Kategorie yet, so
                    ' a rerun adds only the missing ones.
                    If tblDestinaton.Select("RKVID='" & rowObject("LIEGID") & "-" & rowObject("OBJID") & "' AND Kategorie='" & rowSource("Kategorie") & "'").Length < 1 Then
                        ' A fresh manager per row keeps one insert's parameters out of the next.
                        InsertUpateManager = New TORTERIO.BLL.InsertUpateManager(m_ds, "T_OBJEKT_VERANTWORTLICHE")
                        InsertUpateManager.AddDataParameter("RKVID", rowObject("LIEGID") & "-" & rowObject("OBJID"))
                        InsertUpateManager.AddDataParameter("Kategorie", rowSource("Kategorie"))
                        InsertUpateManager.AddDataParameter("Beschreibung", rowSource("Beschreibung"))
                        ' Each inserted row gets the current user and timestamp; PNR is not set.
                        InsertUpateManager.AddDataParameter("CRUID", DRARALIOSecurityProvider.CurrentUser.ID)
                        InsertUpateManager.AddDataParameter("CRDAT", Now)
                        InsertUpateManager.PerformInsert()
                    End If

                Next
            Next
        End If
    End Sub

    Private Sub TableLayoutPanel18_Paint(sender As Object, e As PaintEventArgs) Handles TableLayoutPanel18.Paint

    End Sub

    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click
        If MsgBox("Wollen Sie die Energidaten anpassen?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Energiemanagement.DRARALIO_UpddateHGTBezeichnung(m_ds)
        End If
    End Sub

    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click
        If MsgBox("Wollen Sie die Personen importieren ?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Schluesselmanagement.SchluesselpersonenIKGImport(m_ds)
        End If

    End Sub


    Private Sub Button46_Click(sender As Object, e As EventArgs) Handles Button46.Click
        If MsgBox("Wollen Sie die schließaanlagen importieren ?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Schluesselmanagement.SchluesselIKGImport(m_ds)
        End If
    End Sub


    Private Sub btBezugsgroesseDatumBis_Click(sender As Object, e As EventArgs) Handles btBezugsgroesseDatumBis.Click
        If MsgBox("Wollen Sie das DatumBis Feld anpassen?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim sql As String = " select BEZGR_ID from T_EM_BEZGR"
            Dim tblPer As DataTable = m_ds.RunQuery(sql)

            If Not tblPer Is Nothing AndAlso tblPer.Rows.Count > 0 Then
                ' Every distinct ebb_id is paired with every BEZGR_ID, one query per pair.
                sql = "select distinct ebb_id from T_EM_ZUW_BEZGR_EBB order by ebb_id"
                Dim tbl As DataTable = m_ds.RunQuery(sql)
                If Not tbl Is Nothing AndAlso tbl.Rows.Count > 0 Then
                    For Each rowP As DataRow In tbl.Rows
                        Dim ebb As Object = rowP.Item("ebb_id")

                        For Each zrow As DataRow In tblPer.Rows
                            Dim bezgr_id As Object = zrow.Item("BEZGR_ID")

                            ' Newest start first; id desc orders rows that share a datumvon.
                            sql = "Select * from T_EM_ZUW_BEZGR_EBB where ebb_id = " & ebb & " and bezgr_id = " & bezgr_id & " order by datumvon desc, id desc"
                            Dim tbl2 As DataTable = m_ds.RunQuery(sql)
                            Dim datvon As String = ""
                            Dim id As String = ""

                            ' Groups with fewer than two rows have nothing to close and are
                            ' skipped.
                            If Not tbl2 Is Nothing AndAlso tbl2.Rows.Count >= 2 Then

                                For Each rowRes As DataRow In tbl2.Rows

                                    id = rowRes.Item("id")
                                    ' datvon holds the start of the previous, newer row, so each
                                    ' older row ends the day before its successor starts: with
                                    ' starts D and D−30, the older row gets datumbis D−1. The
                                    ' newest row is left unchanged.
                                    If datvon <> "" Then
                                        ' In SQL Server, SUBSTRING from position 0 with length 13
                                        ' keeps the first 12 characters of the converted value.
                                        sql = "update T_EM_ZUW_BEZGR_EBB set datumbis = SUBSTRING(dbo.ToX14Date(DATEADD(day, -1,  dbo.FromX14Date('" & datvon & "'))),0,13) where ID = " & id
                                        m_ds.ExcecuteNonQuery(sql)
                                    End If
                                    datvon = rowRes.Item("datumvon")
                                Next

                            End If
                        Next
                    Next
                End If
            End If
            ' Shown whenever the user confirmed, even when the queries returned no rows.
            MsgBox("Die DatumBis Werte wurden erfolgreich angepasst!", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ImportKunstRB_Click(sender As System.Object, e As System.EventArgs) Handles ImportKunstRB.Click
        Dim kgm As New Kunstguetermanagement()
        kgm.CheckImportData(Me.m_ds, Me.ProgressBar1)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer's components container is released only on explicit disposal; the base
        ' class is then disposed in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
