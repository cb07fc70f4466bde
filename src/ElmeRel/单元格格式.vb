Namespace ElmeRel
Public Class 单元格格式
    Inherits Form
End Class
End Namespace
