Namespace ElmeRel
Public Class 提取数据
    Inherits Form
End Class
End Namespace
