Namespace ElmeRel
''' <summary>
''' The registration values that Ribbon1_Load reads from HKCU\Software\CTExcel (zc, na), and gggg,
''' which Excel's path decides.
''' </summary>
Friend Module SharedState
    Public Zcm As String
    Public renn As String
    Public gggg As String
End Module
End Namespace
