Namespace ElmeRel
Public Class 销售排名
    Inherits Form
End Class
End Namespace
