Namespace ElmeRel
Public Class G无格式复制
    Inherits Form
End Class
End Namespace
