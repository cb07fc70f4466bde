Namespace ElmeRel
Public Class 数据恢复
    Inherits Form
End Class
End Namespace
