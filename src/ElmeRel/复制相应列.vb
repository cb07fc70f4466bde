Namespace ElmeRel
Public Class 复制相应列
    Inherits Form
End Class
End Namespace
