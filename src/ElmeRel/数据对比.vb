Namespace ElmeRel
Public Class 数据对比
    Inherits Form
End Class
End Namespace
