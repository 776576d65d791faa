' Designer-generated part of a plug-in user control derived from AbstractPlugInUC, tagged with
' plug-in and security attributes named "Datenmanipulation", holding a data source, a security
' policy and a plug-in manager as private fields.
Imports TORTERIO.BL.Entity
Imports TORTERIO.Common.Enumerations
Imports TORTERIO.Persistence
Imports System.Xml.Serialization
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports RKVView.BLL.ChangeLog
Imports TORTERIO.XMLStructure
Imports TORTERIO.ObjectLibrary.Enumerations

<TORTERIO.PlugInLib.PlugInInfoAttribute("Datenmanipulation", True, "Datenmanipulation", False, "", False)>
<TORTERIO.PlugInLib.SecurityInfoAttribute(New String() {"Datenmanipulation"})>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class DMMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC
    ' Internal properties
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource ' reference to classconfigurations
    ''' <summary>
    ''' Security policy held per instance; with no initializer it starts as Nothing.
    ''' </summary>
    Private m_SecPolicy As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Plug-in manager reference, likewise Nothing until assigned.
    ''' </summary>
    Private m_PluginManager As TORTERIO.PlugInLib.PlugInManager
    ' Constants

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
End Class
