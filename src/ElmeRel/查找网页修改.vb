Namespace ElmeRel
Public Class 查找网页修改
    Inherits Form
End Class
End Namespace
