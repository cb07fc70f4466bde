Namespace ElmeRel
Public Class 自由排序
    Inherits Form
End Class
End Namespace
