Namespace ElmeRel
Public Class 自由数字排序
    Inherits Form
End Class
End Namespace
