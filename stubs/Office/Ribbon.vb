' Stand-in for the Office tools' designer ribbon (Microsoft.Office.Tools.Ribbon): the controls keep
' what the designer code sets, and the host raises Load and each button's Click.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Tools.Ribbon
    Public Delegate Sub RibbonUIEventHandler(ByVal sender As Object, ByVal e As RibbonUIEventArgs)
    Public Delegate Sub RibbonControlEventHandler(ByVal sender As Object, ByVal e As RibbonControlEventArgs)

    Public Class RibbonUIEventArgs
        Inherits EventArgs
        Public Property RibbonUI As IRibbonUI
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
        Public Property Control As RibbonControl
    End Class

    Public Class RibbonBase
        Inherits System.ComponentModel.Component
        Public ReadOnly Property Factory As New RibbonFactory
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Property Name As String
        Public Property RibbonType As String
        Public Property RibbonUI As IRibbonUI
        Public Event Load As RibbonUIEventHandler

        Public Sub PerformLoad(ByVal ui As IRibbonUI)
            RibbonUI = ui
            RaiseEvent Load(Me, New RibbonUIEventArgs With {.RibbonUI = ui})
        End Sub
    End Class

    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab
        End Function
        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup
        End Function
        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton
        End Function
        Public Function CreateRibbonSplitButton() As RibbonSplitButton
            Return New RibbonSplitButton
        End Function
        Public Function CreateRibbonMenu() As RibbonMenu
            Return New RibbonMenu
        End Function
    End Class

    Public Class RibbonComponent
        Public Property Label As String
        Public Property Name As String
        Public Property Visible As Boolean = True
        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(ByVal performLayout As Boolean)
        End Sub
        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonControl
        Inherits RibbonComponent
        Public Property Image As System.Drawing.Image
        Public Property ShowImage As Boolean
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public Property ControlSize As RibbonControlSize
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonButton
        Inherits RibbonControl
        Public Event Click As RibbonControlEventHandler

        ''' <summary>
        ''' Office raises a ribbon button's Click from its own UI, and the real button has no method
        ''' for this. Here the host calls PerformClick instead, and the event's Control is the
        ''' button itself.
        ''' </summary>
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs With {.Control = Me})
        End Sub
    End Class

    Public Class RibbonSplitButton
        Inherits RibbonButton
    End Class

    Public Class RibbonMenu
        Inherits RibbonControl
    End Class
End Namespace
