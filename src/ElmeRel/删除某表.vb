Namespace ElmeRel
Public Class 删除某表
    Inherits Form
End Class
End Namespace
