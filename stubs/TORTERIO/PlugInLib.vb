' Stand-in for the host library's plug-in part (TORTERIO.PlugInLib): the base control a plug-in derives from, the
' plug-in manager the host hands it, its header control and the attributes the host reads off a plug-in class.
Namespace TORTERIO.PlugInLib

    Public Class AbstractPlugInUC
        Inherits UserControl

        ' The host sets the manager before it shows the plug-in; by default it is the host's single instance.
        Public Property PlugInManager As PlugInManager = PlugInManager.Instance
    End Class

    Public Class PlugInManager
        Public Shared Property Instance As New PlugInManager

        Public Property SecurityProvider As New TORTERIO.XMLStructure.DRARALIOSecurityProvider

        ' The host's information service: the host registers a folder per key (e.g. a property id) and
        ' source; an unknown key answers Nothing.
        Public ReadOnly Property Information As New Dictionary(Of String, Object)

        Public Function QueryInformation(key As String, source As String, kind As String) As Object
            Dim value As Object = Nothing
            Information.TryGetValue(key & "|" & source & "|" & kind, value)
            Return value
        End Function
    End Class

    Public Class ucHeader
        Inherits UserControl
        Public Property Title As String
        Public Property ShowReports As Boolean
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class PlugInInfoAttribute
        Inherits Attribute
        Public Sub New(name As String, visible As Boolean, caption As String, showReports As Boolean, reportPath As String, isDefault As Boolean)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SecurityInfoAttribute
        Inherits Attribute
        Public Sub New(rights As String())
            Me.Rights = rights
        End Sub
        Public ReadOnly Property Rights As String()
    End Class

End Namespace
