Namespace ElmeRel
Public Class 推荐工具
    Inherits Form
End Class
End Namespace
