Namespace ElmeRel
Public Class G填充序号
    Inherits Form
End Class
End Namespace
