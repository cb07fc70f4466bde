Namespace ElmeRel
Public Class 打印项
    Inherits Form
End Class
End Namespace
