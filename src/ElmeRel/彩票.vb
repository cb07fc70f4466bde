Namespace ElmeRel
Public Class 彩票
    Inherits Form
End Class
End Namespace
