Namespace ElmeRel
Public Class 定位
    Inherits Form
End Class
End Namespace
