' Designer half of a partial Windows Forms user control: it holds the designer's component
' container and a data source field, and frees the container when the control is disposed.
Imports TORTERIO
Imports System.Windows.Forms
Imports TORTERIO.XMLStructure.DataSource
Imports GarlaRen.ISHKostenanzeige
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucKostenanzeige
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on an explicit Dispose, not from the finalizer, and only
            ' if a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, so base cleanup runs even if freeing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
