Namespace ElmeRel
Public Class 多表合并
    Inherits Form
End Class
End Namespace
