Namespace ElmeRel
Public Class 查找文件打印
    Inherits Form
End Class
End Namespace
