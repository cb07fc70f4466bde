Namespace ElmeRel
Public Class 顺序打印
    Inherits Form
End Class
End Namespace
