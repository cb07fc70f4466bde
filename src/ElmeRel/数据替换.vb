Namespace ElmeRel
Public Class 数据替换
    Inherits Form
End Class
End Namespace
