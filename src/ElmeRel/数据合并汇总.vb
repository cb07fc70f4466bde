Namespace ElmeRel
Public Class 数据合并汇总
    Inherits Form
End Class
End Namespace
