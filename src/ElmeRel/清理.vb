Namespace ElmeRel
Public Class 清理
    Inherits Form
End Class
End Namespace
