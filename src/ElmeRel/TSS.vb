Namespace ElmeRel
Public Class TSS
    Inherits Form
End Class
End Namespace
