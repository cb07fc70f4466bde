Namespace ElmeRel
Public Class G数字自动补零
    Inherits Form
End Class
End Namespace
