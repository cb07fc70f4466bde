Namespace ElmeRel
Public Class Help
    Inherits Form
End Class
End Namespace
