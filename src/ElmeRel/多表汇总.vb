Namespace ElmeRel
Public Class 多表汇总
    Inherits Form
End Class
End Namespace
