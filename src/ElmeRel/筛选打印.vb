Namespace ElmeRel
Public Class 筛选打印
    Inherits Form
End Class
End Namespace
