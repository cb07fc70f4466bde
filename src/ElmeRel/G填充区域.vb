Namespace ElmeRel
Public Class G填充区域
    Inherits Form
End Class
End Namespace
