Partial Class DMMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    Friend WithEvents TextBox66 As System.Windows.Forms.TextBox
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents TextBox67 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox68 As System.Windows.Forms.TextBox
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents tbDraralioImport As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbImportPfadDRARALIO As System.Windows.Forms.TextBox
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents TextBox69 As System.Windows.Forms.TextBox
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents TextBox70 As System.Windows.Forms.TextBox
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents TextBox72 As System.Windows.Forms.TextBox
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents TextBox71 As System.Windows.Forms.TextBox
    Friend WithEvents TabProzessdokumente3 As TabPage
    Friend WithEvents TableLayoutPanel26 As TableLayoutPanel
    Friend WithEvents Button42 As Button
    Friend WithEvents Button43 As Button
    Friend WithEvents tbimportBuchDraralio As TextBox
    Friend WithEvents Button44 As Button
    Friend WithEvents TextBox73 As TextBox
    Friend WithEvents TextBox74 As TextBox
    Friend WithEvents Button45 As Button
    Friend WithEvents Button46 As Button
    Friend WithEvents btBezugsgroesseDatumBis As Button
    Friend WithEvents TextBox75 As TextBox
    Friend WithEvents Kunstguetermanagement As TabPage
    Friend WithEvents TableLayoutPanel27 As TableLayoutPanel
    Friend WithEvents ImportKunstRB As Button
    Friend WithEvents TextBox76 As TextBox
    Friend WithEvents ProgressBar1 As ProgressBar
End Class
