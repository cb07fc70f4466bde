Namespace ElmeRel
Public Class 目录文件夹
    Inherits Form
End Class
End Namespace
