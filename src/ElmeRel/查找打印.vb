Namespace ElmeRel
Public Class 查找打印
    Inherits Form
End Class
End Namespace
