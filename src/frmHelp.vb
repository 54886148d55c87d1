''' <summary>
''' The help window; the commands create it and nothing shows it yet.
''' </summary>
Public Class frmHelp
    Inherits System.Windows.Forms.Form
End Class
