'------------------------------------------------------------------------------
' The project's resources: the images under My Project/Resources, embedded as they are.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private Function GetImage(name As String) As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("GarlaRen." & name & ".png"))
        End Function

        Friend ReadOnly Property Printer() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Printer")
            End Get
        End Property
    End Module
End Namespace
