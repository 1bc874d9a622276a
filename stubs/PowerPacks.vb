' Stand-in for Microsoft.VisualBasic.PowerPacks, which no package registry serves: the two shape
' types that the main window declares. The window creates neither, so they carry no members.
Namespace Global.Microsoft.VisualBasic.PowerPacks
    Public Class ShapeContainer
        Inherits System.Windows.Forms.UserControl
    End Class

    Public Class LineShape
        Inherits System.ComponentModel.Component
    End Class
End Namespace
