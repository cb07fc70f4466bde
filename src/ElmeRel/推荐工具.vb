Namespace ElmeRel
''' <summary>
''' Lists the buttons of MyRibbon's XML by label; a double-click calls that button's onAction.
''' </summary>
Public Class 推荐工具
    Inherits Form

    Friend WithEvents List1 As ListBox
    ''' <summary>
    ''' Holds every button element in document order. Index i matches List1 item i, which the
    ''' double-click relies on.
    ''' </summary>
    Private tools As List(Of Xml.Linq.XElement)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        tools = Xml.Linq.XDocument.Parse(ExcelHost.AddInAccess.ThisAddIn.CustomUI.GetCustomUI("")).Descendants().Where(Function(x) x.Name.LocalName = "button").ToList()
        List1 = New ListBox With {.Dock = DockStyle.Fill}
        List1.Items.AddRange(tools.Select(Function(b) b.@label).ToArray())
        Controls.Add(List1)
        Text = "推荐工具（双击打开）"
        ClientSize = New Size(220, 320)
    End Sub

    Private Sub List1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles List1.DoubleClick
        If List1.SelectedIndex < 0 Then MsgBox("请先选择一个工具！") : Exit Sub
        ' Invokes the CustomUI method named by the button's onAction, passing a single Nothing
        ' argument.
        CallByName(ExcelHost.AddInAccess.ThisAddIn.CustomUI, tools(List1.SelectedIndex).@onAction, CallType.Method, New Object() {Nothing})
    End Sub
End Class
End Namespace
