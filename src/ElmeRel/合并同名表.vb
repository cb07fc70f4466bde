Namespace ElmeRel
Public Class 合并同名表
    Inherits Form
End Class
End Namespace
