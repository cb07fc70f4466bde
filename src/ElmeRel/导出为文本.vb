Namespace ElmeRel
Public Class 导出为文本
    Inherits Form
End Class
End Namespace
