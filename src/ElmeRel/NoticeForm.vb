Namespace ElmeRel
Public Class NoticeForm
    Inherits Form
End Class
End Namespace
