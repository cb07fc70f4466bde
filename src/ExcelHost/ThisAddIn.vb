Imports Excel = Microsoft.Office.Interop.Excel

Namespace ExcelHost
''' <summary>
''' The add-in as Excel loads it: Excel hands over its Application and calls Startup, which makes
''' the add-in reachable through AddInAccess and creates the two ribbons for Excel to show.
''' </summary>
Public Class ThisAddIn
    Public Application As Excel.Application
    Public CustomUI As ElmeRel.MyRibbon
    Public Ribbon As ElmeRel.Ribbon1

    Public Sub Startup()
        AddInAccess.ThisAddIn = Me
        CustomUI = New ElmeRel.MyRibbon()
        Ribbon = New ElmeRel.Ribbon1()
    End Sub
End Class

Public Module AddInAccess
    Public ThisAddIn As ThisAddIn
End Module
End Namespace
