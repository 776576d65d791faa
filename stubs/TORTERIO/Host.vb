' Stand-in for the host library's general part (namespace TORTERIO): error log and window, the themed grid,
' the host's property store, its energy data layer and its colour theme.
Imports System.IO
Imports TORTERIO.XMLStructure

Namespace TORTERIO

    Public Class LogHandler
        ' Where the errors are written; the host example and the tests read it afterwards.
        Public Shared Property LogFile As String = Path.Combine(Path.GetTempPath(), "TORTERIO.log")

        Public Shared Sub ShowError(sourceType As Type, message As String, ex As Exception)
            File.AppendAllText(LogFile, Now.ToString("s") & " " & sourceType.FullName & ": " & message & Environment.NewLine &
                               If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
            MessageBox.Show(message, sourceType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

    Public Class TORTERIO_DataGridView
        Inherits DataGridView
    End Class

    ' The host's properties, which the host sets; a key it does not know gives the caller's default.
    Public Class PropertyService
        Public Shared ReadOnly Property Values As New Dictionary(Of String, String)

        Public Shared Function [Get](Of T)(key As String, defaultValue As T) As T
            Dim value As String = Nothing
            If Not Values.TryGetValue(key, value) Then Return defaultValue
            Return CType(CObj(value), T)
        End Function
    End Class

    Public Class DBLayer
        ' One consumption record of a meter: a header row in T_EM_VERBRAUCH and its position in T_EM_VERBRAUCH_DETAIL.
        Public Shared Sub InsertVerbrauch(ds As TORTERIODataSource, versorgerId As Object, ebbId As Object, zaehlerId As Object, tarifId As Object,
                                          zeitVon As String, zeitBis As String, menge As Double, kosten As Double, jahr As Object, tage As Integer,
                                          zaehlerstand As Double, zaehlerstandVorher As Double)
            Dim head As New BLL.InsertUpateManager(ds, "T_EM_VERBRAUCH")
            Dim detail As New BLL.InsertUpateManager(ds, "T_EM_VERBRAUCH_DETAIL")
            For Each manager In {head, detail}
                manager.AddDataParameter("versorger_id", versorgerId)
                manager.AddDataParameter("ebb_id", ebbId)
                manager.AddDataParameter("zaehler_id", zaehlerId)
                manager.AddDataParameter("tarif_id", tarifId)
                manager.AddDataParameter("zeit_von", zeitVon)
                manager.AddDataParameter("zeit_bis", zeitBis)
                manager.AddDataParameter("uid", DRARALIOSecurityProvider.CurrentUser.ID)
            Next
            head.AddDataParameter("gmko", kosten)
            head.AddDataParameter("gmeh", menge)
            head.AddDataParameter("jahr", jahr)
            head.AddDataParameter("tage", tage)
            head.PerformInsert()
            detail.AddDataParameter("vb_id", BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_em_verbrauch", "vb_id"))
            detail.AddDataParameter("posnr", 10)
            detail.AddDataParameter("menge", menge)
            detail.AddDataParameter("menge_e", zaehlerstand)
            detail.AddDataParameter("menge_a", zaehlerstandVorher)
            detail.AddDataParameter("datum_erfassung", Now)
            detail.PerformInsert()
        End Sub
    End Class

End Namespace

Namespace TORTERIO.TORTERIO_Theming
    Public Class Theming
        Public Shared ReadOnly Property CurrentTheme As New Theme
    End Class

    Public Class Theme
        Public Property InfoColor As Color = SystemColors.Info
    End Class
End Namespace
