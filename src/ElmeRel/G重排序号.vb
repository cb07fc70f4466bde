Namespace ElmeRel
Public Class G重排序号
    Inherits Form
End Class
End Namespace
