' Stand-in for Windows Script Host's WScript.Network (CreateObject finds it by its ProgId).
Namespace WScript
    <Runtime.InteropServices.ProgId("WScript.Network")>
    Public Class Network
        ''' <summary>Port, name pairs of the printers that the machine knows.</summary>
        Public Function EnumPrinterConnections() As Collections.Generic.List(Of String)
            EnumPrinterConnections = New Collections.Generic.List(Of String)
            For Each p As String In Printing.PrinterSettings.InstalledPrinters
                EnumPrinterConnections.Add("")
                EnumPrinterConnections.Add(p)
            Next
        End Function
    End Class
End Namespace
