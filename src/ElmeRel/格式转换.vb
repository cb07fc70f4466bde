Namespace ElmeRel
Public Class 格式转换
    Inherits Form
End Class
End Namespace
