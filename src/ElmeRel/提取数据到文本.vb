Namespace ElmeRel
Public Class 提取数据到文本
    Inherits Form
End Class
End Namespace
