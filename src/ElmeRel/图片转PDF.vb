Namespace ElmeRel
Public Class 图片转PDF
    Inherits Form
End Class
End Namespace
