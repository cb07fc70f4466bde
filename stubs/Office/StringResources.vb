' Stand-in for the add-in's hidden strings (StringResources, StringTable.Literals): no decoder,
' each id is given back as its decimal text.
Public Class StringResources
    Public Shared Function GetString(ByVal id As Integer) As String
        Return CStr(id)
    End Function
End Class

Namespace StringTable
    Public Class Literals
        Public Shared Function GetString(ByVal id As Integer) As String
            Return CStr(id)
        End Function
    End Class
End Namespace
