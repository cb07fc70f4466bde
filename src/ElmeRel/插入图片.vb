Namespace ElmeRel
Public Class 插入图片
    Inherits Form
End Class
End Namespace
