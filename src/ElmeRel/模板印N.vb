Namespace ElmeRel
Public Class 模板印N
    Inherits Form
End Class
End Namespace
