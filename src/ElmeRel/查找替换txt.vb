Namespace ElmeRel
Public Class 查找替换txt
    Inherits Form
End Class
End Namespace
