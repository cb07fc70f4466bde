Namespace ElmeRel
Public Class 删除某内容所在行
    Inherits Form
End Class
End Namespace
