Namespace ElmeRel
Public Class FrFirst
    Inherits Form
End Class
End Namespace
