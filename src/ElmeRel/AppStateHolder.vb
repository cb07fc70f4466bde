' Module fields hold state that every part of the assembly can reach without qualification:
' numbered text, number and flag values, a large string buffer, three class instances and a ribbon
' interface reference. Values persist between calls, and any method can overwrite them, so which
' code writes a field last decides what later readers see.
Imports System.Windows.Forms
Imports Microsoft.Office.Core

Namespace ElmeRel
Friend Module AppStateHolder
    ''' <summary>
    ''' Without initializers these strings start as Nothing, not as an empty string.
    ''' </summary>
    Public TextValue01 As String
    Public TextValue02 As String
    Public TextValue03 As String
    Public TextValue04 As String
    Public TextValue05 As String
    Public TextValue06 As String
    Public TextValue07 As String
    Public TextValue08 As String
    Public TextValue09 As String
    Public TextValue10 As String
    Public TextValue11 As String
    Public TextValue12 As String
    Public TextValue13 As String
    Public TextValue14 As String
    Public TextValue15 As String
    Public TextValue16 As String
    Public TextValue17 As String
    Public TextValue18 As String
    Public TextValue19 As String
    Public TextValue20 As String
    Public TextValue21 As String
    Public TextValue22 As String
    Public TextValue23 As String
    ''' <summary>
    ''' Long is 64-bit; these start at 0.
    ''' </summary>
    Public NumberValue01 As Long
    Public NumberValue02 As Long
    Public NumberValue03 As Long
    Public NumberValue04 As Long
    Public NumberValue05 As Long
    Public NumberValue06 As Long
    Public NumberValue07 As Long
    Public NumberValue08 As Long
    Public NumberValue09 As Long
    Public TextValue24 As String
    Public TextValue25 As String
    Public TextValue26 As String
    Public TextValue27 As String
    Public TextValue28 As String
    Public TextValue29 As String
    Public TextValue30 As String
    Public TextValue31 As String
    Public TextValue32 As String
    Public TextValue33 As String
    Public TextValue34 As String
    Public TextValue35 As String
    Public TextValue36 As String
    ''' <summary>
    ''' Starts as False until assigned.
    ''' </summary>
    Public FlagValue01 As Boolean
    Public TextValue37 As String
    Public TextValue38 As String
    Public TextValue39 As String
    Public TextValue40 As String
    Public TextValue41 As String
    Public TextValue42 As String
    Public TextValue43 As String
    Public TextValue44 As String
    ''' <summary>
    ''' The only string given an initial value here; the rest begin as Nothing.
    ''' </summary>
    Public EmptyText As String = ""
    Public TextValue45 As String
    Public TextValue46 As String
    Public TextValue47 As String
    ''' <summary>
    ''' With no As clause this is typed Object, so it can hold any value.
    ''' </summary>
    Public ObjectValue01
    Public TextValue48 As String
    Public TextValue49 As String
    Public TextValue50 As String
    Public NumberValue10 As Long
    Public NumberValue11 As Long
    ''' <summary>
    ''' The bound is the upper index, so the array has 50001 slots, 0 through 50000, each Nothing at
    ''' first.
    ''' </summary>
    Public TextBuffer(50000) As String
    Public TextValue51 As String
    Public TextValue52 As String
    Public TextValue53 As String
    Public TextValue54 As String
    Public TextValue55 As String
    Public TextValue56 As String
    Public TextValue57 As String
    Public TextValue58 As String
    Public TextValue59 As String
    Public TextValue60 As String
    Public TextValue61 As String
    ''' <summary>
    ''' Created once when the module is initialized; every caller then shares this instance.
    ''' </summary>
    Public MergeSameNameTables As New 合并同名表 '全局对象，避免RibbonX报错
    Public CopyMatchingColumns As New 复制相应列 '全局对象，避免RibbonX报错
    Public TssHelper As New TSS '全局对象，避免RibbonX报错
    ''' <summary>
    ''' Nothing until some code assigns it, so check it before calling through it.
    ''' </summary>
    Public RibbonUI As IRibbonUI '用于传递帮助窗口样式
End Module
End Namespace
