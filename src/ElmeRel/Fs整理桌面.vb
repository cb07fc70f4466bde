Namespace ElmeRel
Public Class Fs整理桌面
    Inherits Form
End Class
End Namespace
