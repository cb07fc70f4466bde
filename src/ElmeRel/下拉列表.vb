Namespace ElmeRel
Public Class 下拉列表
    Inherits Form
End Class
End Namespace
