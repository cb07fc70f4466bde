' Stand-in for Office's shared library (Microsoft.Office.Core): only the members the add-in calls.
Namespace Microsoft.Office.Core
    Public Interface IRibbonExtensibility
        Function GetCustomUI(ByVal RibbonID As String) As String
    End Interface

    Public Interface IRibbonUI
        Sub ActivateTab(ByVal ControlID As String)
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
    End Interface

    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum

    Public Class COMAddIn
        Public Property Description As String
        Public Property Connect As Boolean
    End Class

    ''' <summary>
    ''' Indexed from 0 here, unlike Office's COMAddIns, which counts from 1 or takes a ProgID.
    ''' </summary>
    Public Class COMAddIns
        Inherits List(Of COMAddIn)
    End Class

    Public Enum MsoFileDialogType
        msoFileDialogOpen = 1
        msoFileDialogSaveAs = 2
        msoFileDialogFilePicker = 3
        msoFileDialogFolderPicker = 4
    End Enum

    Public Enum MsoFileDialogView
        msoFileDialogViewList = 1
        msoFileDialogViewDetails = 2
    End Enum
End Namespace
