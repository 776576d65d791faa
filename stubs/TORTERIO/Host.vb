' Stand-in for the host library's general part (namespace TORTERIO): error log and window, the themed grid,
' the host's property store, its energy data layer, its clipboard helper and its colour theme.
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

    ' The host's settings: keys of the host example's configuration file, else the caller's default.
    Public Class PropertyService
        Public Shared Function [Get](Of T)(key As String, defaultValue As T) As T
            Dim value = System.Configuration.ConfigurationManager.AppSettings(key)
            If value Is Nothing Then Return defaultValue
            Return CType(CObj(value), T)
        End Function
    End Class

    Public Class DBLayer
        ' One consumption record of a meter: a header row in T_EM_VERBRAUCH and its position in T_EM_VERBRAUCH_DETAIL.
        Public Shared Sub InsertVerbrauch(ds As TORTERIODataSource, versorgerId As Object, ebbId As Object, zaehlerId As Object, tarifId As Object,
                                          zeitVon As String, zeitBis As String, menge As Double, kosten As Double, jahr As Object, tage As Integer,
                                          zaehlerstand As Double, zaehlerstandVorher As Double)
            Dim head As New BLL.InsertUpateManager(ds, "T_EM_VERBRAUCH")
            head.AddDataParameter("ebb_id", ebbId)
            head.AddDataParameter("jahr", jahr)
            head.AddDataParameter("zeit_von", zeitVon)
            head.AddDataParameter("zeit_bis", zeitBis)
            head.AddDataParameter("tage", tage)
            head.AddDataParameter("uid", DRARALIOSecurityProvider.CurrentUser.ID)
            head.PerformInsert()
            Dim detail As New BLL.InsertUpateManager(ds, "T_EM_VERBRAUCH_DETAIL")
            detail.AddDataParameter("vb_id", BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_em_verbrauch", "vb_id"))
            detail.AddDataParameter("ebb_id", ebbId)
            detail.AddDataParameter("versorger_id", versorgerId)
            detail.AddDataParameter("tarif_id", tarifId)
            detail.AddDataParameter("zaehler_id", zaehlerId)
            detail.AddDataParameter("zeit_von", zeitVon)
            detail.AddDataParameter("zeit_bis", zeitBis)
            detail.AddDataParameter("menge", menge)
            detail.AddDataParameter("preis", kosten)
            detail.AddDataParameter("zaehlerstand", zaehlerstand)
            detail.AddDataParameter("zaehlerstand_vorher", zaehlerstandVorher)
            detail.AddDataParameter("uid", DRARALIOSecurityProvider.CurrentUser.ID)
            detail.PerformInsert()
        End Sub
    End Class

End Namespace

Namespace TORTERIO.Utilites
    Public Class Clipboard
        Public Shared Sub SetText(text As String)
            System.Windows.Forms.Clipboard.SetText(text)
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
