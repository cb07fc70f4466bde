Namespace AppSettings
Friend Module RibbonState
    Public UserName As String
    ''' <summary>
    ''' Typed as Office's ribbon interface; starts as Nothing until assigned.
    ''' </summary>
    Public ribbon As Microsoft.Office.Core.IRibbonUI
End Module
End Namespace
