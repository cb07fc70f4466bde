Namespace ElmeRel
Public Class 关于软件
    Inherits Form
End Class
End Namespace
