Namespace ElmeRel
Public Class ResultForm
    Inherits Form
End Class
End Namespace
