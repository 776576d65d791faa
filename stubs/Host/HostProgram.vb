' The host example: it sets up what the host hands a plug-in (the active project with its data sources, the
' signed-in user, the plug-in manager), creates the plug-in DMMain, docks it in a window and runs it.
Imports System.Configuration
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

Public Module HostProgram

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Dim settings = ConfigurationManager.AppSettings
        Configure(settings)
        Start(settings.AllKeys.Where(Function(k) k.StartsWith("DataSource.")).ToDictionary(Function(k) k.Substring(11), Function(k) settings(k)), CInt(settings("UserID")))
        Application.Run(CreateWindow())
    End Sub

    ' The host's properties and its answers about the FMS tree ("Information.<key>|<tree>|<kind>") come from its configuration.
    Public Sub Configure(settings As Specialized.NameValueCollection)
        For Each key In settings.AllKeys
            TORTERIO.PropertyService.Values(key) = settings(key)
            If key.StartsWith("Information.") Then PlugInManager.Instance.Information(key.Substring(12)) = settings(key)
        Next
    End Sub

    ' The host's session: its data sources by name and the signed-in user, in the host's language (German, Austria).
    Public Sub Start(dataSources As Dictionary(Of String, String), userId As Integer)
        Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("de-AT")
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.DefaultThreadCurrentCulture
        XMLProject.ActiveProject = New XMLProject
        For Each source In dataSources
            XMLProject.ActiveProject.DataSources.Add(source.Key, New TORTERIODataSource(source.Value))
        Next
        DRARALIOSecurityProvider.CurrentUser = New User With {.ID = userId}
    End Sub

    ' The host's window with the plug-in docked in it.
    Public Function CreateWindow() As Form
        Dim window As New Form With {.Text = "Datenmanipulation", .Size = New Drawing.Size(1280, 860)}
        Dim plugIn As New GarlaRen.DMMain With {.Dock = DockStyle.Fill, .PlugInManager = PlugInManager.Instance}
        window.Controls.Add(plugIn)
        Return window
    End Function

End Module
