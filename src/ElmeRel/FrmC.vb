Namespace ElmeRel
Public Class FrmC
    Inherits Form
End Class
End Namespace
