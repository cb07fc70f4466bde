Namespace ElmeRel
Public Class SummaryForm
    Inherits Form
End Class
End Namespace
