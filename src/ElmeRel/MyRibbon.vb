' Supplies a custom Office ribbon and handles its callbacks. Office calls GetCustomUI to get the
' ribbon XML, which is read from a resource embedded in this assembly, and then calls Ribbon_Load
' with the live ribbon object. Ribbon_Load keeps that object both here and in shared AppSettings
' state, and reads a user name from the current user's registry. getmge supplies bitmaps for two
' image controls. The other public Subs are button callbacks, and each one opens a new instance of
' a form.
Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.Win32
Imports System.Drawing.Bitmap
Imports System.Reflection
Namespace ElmeRel
''' <summary>
''' Office invokes ribbon callbacks through COM by name, so the class must be visible to COM.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Class MyRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility
    ''' <summary>
    ''' Holds the ribbon passed to Ribbon_Load. It stays Nothing until Office has loaded the ribbon.
    ''' </summary>
    Dim ribbonUi As Microsoft.Office.Core.IRibbonUI
    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI
        ' The lookup ignores case. It returns Nothing when no embedded resource has this name.
        Return GetResourceText("ElmeRel.MyRibbon.xml")

    End Function
    Public Sub Ribbon_Load(ByVal loadedRibbon As Microsoft.Office.Core.IRibbonUI)
        ' If the Software\ElmeRel key is missing, regPeople is Nothing and the GetValue call
        ' fails. Resume Next skips that assignment, so UserName keeps whatever value it already
        ' had.
        On Error Resume Next
        ribbonUi = loadedRibbon
        Dim curUser As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser
        Dim regPeople As Microsoft.Win32.RegistryKey = curUser.OpenSubKey("Software\ElmeRel")
        AppSettings.RibbonState.UserName = CStr(regPeople.GetValue("UserName"))
        ' Puts the ribbon in shared state so code outside this class can reach it.
        AppSettings.RibbonState.ribbon = loadedRibbon
        ' VB string equality treats Nothing as equal to "". A missing user name therefore also
        ' switches the ribbon to the TabFsExcel tab.
        If (AppSettings.RibbonState.UserName = "") Then
            ribbonUi.ActivateTab("TabFsExcel")
        End If

    End Sub
    ''' <summary>
    ''' Returns an image only for controls with the ids Image3 or ImageTX. Any other id, or an error
    ''' while fetching an icon, ends at the final Return Nothing, which leaves that control without
    ''' an image.
    ''' </summary>
    Public Function getmge(ByVal control As Microsoft.Office.Core.IRibbonControl) As Drawing.Bitmap
        On Error Resume Next
        Select Case control.Id
            Case "Image3"
                Return ImageResources.Images.GetHelpIcon()
            Case "ImageTX"
                Return ImageResources.Images.SecondaryIcon
        End Select
        Return Nothing
    End Function
    Public Sub 注册与帮助(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' Show opens the form without blocking. Each click creates a fresh instance, so repeated
        ' clicks open several windows.
        Dim f As New 关于软件
        f.Show()
    End Sub
    Public Sub 整理(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New Fs整理桌面
        f.Show()
    End Sub
    Public Sub 另存文本(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 导出为文本
        f.Show()
    End Sub
    Public Sub 表名(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 目录文件夹
        f.Show()
    End Sub
    Public Sub 删除(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 清理
        f.Show()
    End Sub
    Public Sub 对比(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 数据对比
        f.Show()
    End Sub

    Public Sub 删除行(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 删除某内容所在行
        f.Show()
    End Sub
    Public Sub 格式(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 单元格格式
        f.Show()
    End Sub
    Public Sub 合并同名表(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 合并同名表
        f.Show()
    End Sub
    Public Sub 彩票(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 彩票
        f.Show()
    End Sub
    Public Sub 打印项(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 打印项
        f.Show()
    End Sub
    Public Sub 多表汇总(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 多表汇总
        f.Show()
    End Sub
    Public Sub 填充(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New G填充区域
        f.Show()
    End Sub
    Public Sub 序号(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New G填充序号
        f.Show()
    End Sub
    Public Sub 复制相应列(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 复制相应列
        f.Show()
    End Sub
    ''' <summary>
    ''' Opens the same form as the 模板 callback below.
    ''' </summary>
    Public Sub 模板打印(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 模板表
        f.Show()
    End Sub
    Public Sub 模板(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 模板表
        f.Show()
    End Sub
    Public Sub 查找打印(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 查找打印
        f.Show()
    End Sub
    Public Sub 顺序打印(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 顺序打印
        f.Show()
    End Sub
    Public Sub 筛选打印(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 筛选打印
        f.Show()
    End Sub
    Public Sub 数据合并汇总(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 数据合并汇总
        f.Show()
    End Sub
    Public Sub 数据替换(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 数据替换
        f.Show()
    End Sub
    Public Sub 提取数据到文本(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 提取数据到文本
        f.Show()
    End Sub
    Public Sub 推荐(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 推荐工具
        f.Show()
    End Sub
    Public Sub 下拉列表(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 下拉列表
        f.Show()
    End Sub
    Public Sub 销售排名(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 销售排名
        f.Show()
    End Sub
    Public Sub 定位(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 定位
        f.Show()
    End Sub
    Public Sub 图片(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 插入图片
        f.Show()
    End Sub
    Public Sub 删除某表(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim f As New 删除某表
        f.Show()
    End Sub
    Public Sub help(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' This is the only button callback with Resume Next. Here, an error while creating or
        ' showing the form is swallowed, while in the other callbacks the error propagates.
        On Error Resume Next
        Dim f As New Help
        f.Show()
    End Sub
    ''' <summary>
    ''' Manifest resource names take the form of a dotted name such as ElmeRel.MyRibbon.xml. The
    ''' loop scans every name and returns the text of the first one that matches without regard to
    ''' case.
    ''' </summary>
    Private Shared Function GetResourceText(ByVal resourceName As String) As String
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim resourceNames As String() = asm.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            If String.Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                ' Using disposes the reader, and with it the underlying stream, once the text has
                ' been read.
                Using resourceReader As StreamReader = New StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next
        ' Reached only when no resource name matched.
        Return Nothing

    End Function
End Class
End Namespace
