Namespace ElmeRel
Public Class fxh
    Inherits Form
End Class
End Namespace
