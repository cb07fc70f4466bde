Namespace ElmeRel
Public Class InputForm
    Inherits Form
End Class
End Namespace
