Imports Microsoft.Win32

Namespace ElmeRel
Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Defines an Excel ribbon tab and what happens when it loads and when its controls are
    ''' clicked. The constructor runs InitializeComponent, which builds one tab of five groups of
    ''' split buttons, menus and buttons, taking every label, name, tip and image key from
    ''' StringResources by number. On Load, registry values under HKCU Software\CTExcel are copied
    ''' into SharedState, the Excel install path decides whether SharedState.gggg is empty or set,
    ''' and an empty vd value opens FrFirst. Each click handler creates a new form and shows it;
    ''' only the Button30 handler reads gggg first, so its gate depends on Load having run. wpst
    ''' separately rewrites add-in connection and LoadBehavior settings.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Handles clauses attach when InitializeComponent assigns the WithEvents fields, so no click
    ''' handler is wired until this call completes; the container overload reaches this same code
    ''' through MyClass.New.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' MyClass.New runs this class's own parameterless constructor. Adding the ribbon to the
    ''' container makes disposing the container also dispose this ribbon.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        If container IsNot Nothing Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes base disposal run even if disposing components throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components must
            ' not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ribbon1))
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.SplitButton1 = Me.Factory.CreateRibbonSplitButton
        Me.Button1 = Me.Factory.CreateRibbonButton
        Me.Button2 = Me.Factory.CreateRibbonButton
        Me.SplitButton2 = Me.Factory.CreateRibbonSplitButton
        Me.Menu1 = Me.Factory.CreateRibbonMenu
        Me.Button4 = Me.Factory.CreateRibbonButton
        Me.Button5 = Me.Factory.CreateRibbonButton
        Me.Button6 = Me.Factory.CreateRibbonButton
        Me.Button42 = Me.Factory.CreateRibbonButton
        Me.Button3 = Me.Factory.CreateRibbonButton
        Me.Button7 = Me.Factory.CreateRibbonButton
        Me.Button37 = Me.Factory.CreateRibbonButton
        Me.Button8 = Me.Factory.CreateRibbonButton
        Me.Button9 = Me.Factory.CreateRibbonButton
        Me.Button38 = Me.Factory.CreateRibbonButton
        Me.Button44 = Me.Factory.CreateRibbonButton
        Me.Button43 = Me.Factory.CreateRibbonButton
        Me.Group2 = Me.Factory.CreateRibbonGroup
        Me.Button10 = Me.Factory.CreateRibbonButton
        Me.Button11 = Me.Factory.CreateRibbonButton
        Me.Button12 = Me.Factory.CreateRibbonButton
        Me.Button13 = Me.Factory.CreateRibbonButton
        Me.Button14 = Me.Factory.CreateRibbonButton
        Me.Button15 = Me.Factory.CreateRibbonButton
        Me.Group3 = Me.Factory.CreateRibbonGroup
        Me.Menu5 = Me.Factory.CreateRibbonMenu
        Me.Button40 = Me.Factory.CreateRibbonButton
        Me.Button20 = Me.Factory.CreateRibbonButton
        Me.Button17 = Me.Factory.CreateRibbonButton
        Me.Button18 = Me.Factory.CreateRibbonButton
        Me.Button19 = Me.Factory.CreateRibbonButton
        Me.Menu4 = Me.Factory.CreateRibbonMenu
        Me.Button39 = Me.Factory.CreateRibbonButton
        Me.Button16 = Me.Factory.CreateRibbonButton
        Me.Menu3 = Me.Factory.CreateRibbonMenu
        Me.Button21 = Me.Factory.CreateRibbonButton
        Me.Button36 = Me.Factory.CreateRibbonButton
        Me.Menu6 = Me.Factory.CreateRibbonMenu
        Me.Button33 = Me.Factory.CreateRibbonButton
        Me.Button41 = Me.Factory.CreateRibbonButton
        Me.Button34 = Me.Factory.CreateRibbonButton
        Me.Button35 = Me.Factory.CreateRibbonButton
        Me.Group4 = Me.Factory.CreateRibbonGroup
        Me.Button22 = Me.Factory.CreateRibbonButton
        Me.Button23 = Me.Factory.CreateRibbonButton
        Me.Button24 = Me.Factory.CreateRibbonButton
        Me.Button25 = Me.Factory.CreateRibbonButton
        Me.Menu2 = Me.Factory.CreateRibbonMenu
        Me.Button27 = Me.Factory.CreateRibbonButton
        Me.Button28 = Me.Factory.CreateRibbonButton
        Me.Button26 = Me.Factory.CreateRibbonButton
        Me.Group5 = Me.Factory.CreateRibbonGroup
        Me.Button29 = Me.Factory.CreateRibbonButton
        Me.Button30 = Me.Factory.CreateRibbonButton
        Me.Button31 = Me.Factory.CreateRibbonButton
        Me.Button32 = Me.Factory.CreateRibbonButton
        Me.Tab1.SuspendLayout()
        Me.Group1.SuspendLayout()
        Me.Group2.SuspendLayout()
        Me.Group3.SuspendLayout()
        Me.Group4.SuspendLayout()
        Me.Group5.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.Groups.Add(Me.Group1)
        Me.Tab1.Groups.Add(Me.Group2)
        Me.Tab1.Groups.Add(Me.Group3)
        Me.Tab1.Groups.Add(Me.Group4)
        Me.Tab1.Groups.Add(Me.Group5)
        Me.Tab1.Label = StringResources.GetString(40300)
        Me.Tab1.Name = StringResources.GetString(40310)
        '
        'Group1
        '
        Me.Group1.Items.Add(Me.SplitButton1)
        Me.Group1.Items.Add(Me.SplitButton2)
        Me.Group1.Label = StringResources.GetString(40322)
        Me.Group1.Name = StringResources.GetString(40330)
        '
        'SplitButton1
        '
        Me.SplitButton1.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton1.Image = CType(resources.GetObject(StringResources.GetString(40346)), System.Drawing.Image)
        Me.SplitButton1.Items.Add(Me.Button1)
        Me.SplitButton1.Items.Add(Me.Button2)
        Me.SplitButton1.Label = StringResources.GetString(40386)
        Me.SplitButton1.Name = StringResources.GetString(40400)
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject(StringResources.GetString(40428)), System.Drawing.Image)
        Me.Button1.Label = StringResources.GetString(40458)
        Me.Button1.Name = StringResources.GetString(40476)
        Me.Button1.ShowImage = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject(StringResources.GetString(40494)), System.Drawing.Image)
        Me.Button2.Label = StringResources.GetString(40524)
        Me.Button2.Name = StringResources.GetString(40546)
        Me.Button2.ShowImage = True
        Me.Button2.SuperTip = StringResources.GetString(40564)
        '
        'SplitButton2
        '
        Me.SplitButton2.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton2.Image = CType(resources.GetObject(StringResources.GetString(40602)), System.Drawing.Image)
        Me.SplitButton2.Items.Add(Me.Menu1)
        Me.SplitButton2.Items.Add(Me.Button3)
        Me.SplitButton2.Items.Add(Me.Button7)
        Me.SplitButton2.Items.Add(Me.Button37)
        Me.SplitButton2.Items.Add(Me.Button8)
        Me.SplitButton2.Items.Add(Me.Button9)
        Me.SplitButton2.Items.Add(Me.Button38)
        Me.SplitButton2.Items.Add(Me.Button44)
        Me.SplitButton2.Items.Add(Me.Button43)
        Me.SplitButton2.Label = StringResources.GetString(40642)
        Me.SplitButton2.Name = StringResources.GetString(40654)
        '
        'Menu1
        '
        Me.Menu1.Image = CType(resources.GetObject(StringResources.GetString(40682)), System.Drawing.Image)
        Me.Menu1.Items.Add(Me.Button4)
        Me.Menu1.Items.Add(Me.Button5)
        Me.Menu1.Items.Add(Me.Button6)
        Me.Menu1.Items.Add(Me.Button42)
        Me.Menu1.Label = StringResources.GetString(40708)
        Me.Menu1.Name = StringResources.GetString(40720)
        Me.Menu1.ShowImage = True
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject(StringResources.GetString(40734)), System.Drawing.Image)
        Me.Button4.Label = StringResources.GetString(40764)
        Me.Button4.Name = StringResources.GetString(40786)
        Me.Button4.ShowImage = True
        Me.Button4.SuperTip = StringResources.GetString(40804)
        '
        'Button5
        '
        Me.Button5.Image = CType(resources.GetObject(StringResources.GetString(40834)), System.Drawing.Image)
        Me.Button5.Label = StringResources.GetString(40864)
        Me.Button5.Name = StringResources.GetString(40884)
        Me.Button5.ShowImage = True
        Me.Button5.SuperTip = StringResources.GetString(40902)
        '
        'Button6
        '
        Me.Button6.Image = CType(resources.GetObject(StringResources.GetString(40930)), System.Drawing.Image)
        Me.Button6.Label = StringResources.GetString(40960)
        Me.Button6.Name = StringResources.GetString(40994)
        Me.Button6.ShowImage = True
        Me.Button6.SuperTip = StringResources.GetString(41012)
        '
        'Button42
        '
        Me.Button42.Image = CType(resources.GetObject(StringResources.GetString(41054)), System.Drawing.Image)
        Me.Button42.Label = StringResources.GetString(41086)
        Me.Button42.Name = StringResources.GetString(41108)
        Me.Button42.ShowImage = True
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject(StringResources.GetString(41128)), System.Drawing.Image)
        Me.Button3.Label = StringResources.GetString(41158)
        Me.Button3.Name = StringResources.GetString(41174)
        Me.Button3.ShowImage = True
        Me.Button3.SuperTip = StringResources.GetString(41192)
        '
        'Button7
        '
        Me.Button7.Image = CType(resources.GetObject(StringResources.GetString(41236)), System.Drawing.Image)
        Me.Button7.Label = StringResources.GetString(41266)
        Me.Button7.Name = StringResources.GetString(41296)
        Me.Button7.ShowImage = True
        Me.Button7.SuperTip = StringResources.GetString(41314)
        '
        'Button37
        '
        Me.Button37.Image = CType(resources.GetObject(StringResources.GetString(41358)), System.Drawing.Image)
        Me.Button37.Label = StringResources.GetString(41390)
        Me.Button37.Name = StringResources.GetString(41422)
        Me.Button37.ShowImage = True
        Me.Button37.SuperTip = StringResources.GetString(41442)
        '
        'Button8
        '
        Me.Button8.Image = CType(resources.GetObject(StringResources.GetString(41496)), System.Drawing.Image)
        Me.Button8.Label = StringResources.GetString(41526)
        Me.Button8.Name = StringResources.GetString(41544)
        Me.Button8.ShowImage = True
        Me.Button8.SuperTip = StringResources.GetString(41562)
        '
        'Button9
        '
        Me.Button9.Image = CType(resources.GetObject(StringResources.GetString(41606)), System.Drawing.Image)
        Me.Button9.Label = StringResources.GetString(41636)
        Me.Button9.Name = StringResources.GetString(41666)
        Me.Button9.ScreenTip = StringResources.GetString(41684)
        Me.Button9.ShowImage = True
        '
        'Button38
        '
        Me.Button38.Image = CType(resources.GetObject(StringResources.GetString(41710)), System.Drawing.Image)
        Me.Button38.Label = StringResources.GetString(41742)
        Me.Button38.Name = StringResources.GetString(41768)
        Me.Button38.ShowImage = True
        Me.Button38.SuperTip = StringResources.GetString(41788)
        '
        'Button44
        '
        Me.Button44.Image = CType(resources.GetObject(StringResources.GetString(41848)), System.Drawing.Image)
        Me.Button44.Label = StringResources.GetString(41880)
        Me.Button44.Name = StringResources.GetString(41894)
        Me.Button44.ShowImage = True
        '
        'Button43
        '
        Me.Button43.Image = CType(resources.GetObject(StringResources.GetString(41914)), System.Drawing.Image)
        Me.Button43.Label = StringResources.GetString(41946)
        Me.Button43.Name = StringResources.GetString(41976)
        Me.Button43.ShowImage = True
        Me.Button43.SuperTip = StringResources.GetString(41996)
        Me.Button43.Visible = False
        '
        'Group2
        '
        Me.Group2.Items.Add(Me.Button10)
        Me.Group2.Items.Add(Me.Button11)
        Me.Group2.Items.Add(Me.Button12)
        Me.Group2.Items.Add(Me.Button13)
        Me.Group2.Items.Add(Me.Button14)
        Me.Group2.Items.Add(Me.Button15)
        Me.Group2.Label = StringResources.GetString(42056)
        Me.Group2.Name = StringResources.GetString(42074)
        '
        'Button10
        '
        Me.Button10.Image = CType(resources.GetObject(StringResources.GetString(42090)), System.Drawing.Image)
        Me.Button10.Label = StringResources.GetString(42122)
        Me.Button10.Name = StringResources.GetString(42144)
        Me.Button10.ScreenTip = StringResources.GetString(42164)
        Me.Button10.ShowImage = True
        '
        'Button11
        '
        Me.Button11.Image = CType(resources.GetObject(StringResources.GetString(42198)), System.Drawing.Image)
        Me.Button11.Label = StringResources.GetString(42230)
        Me.Button11.Name = StringResources.GetString(42252)
        Me.Button11.ScreenTip = StringResources.GetString(42272)
        Me.Button11.ShowImage = True
        '
        'Button12
        '
        Me.Button12.Image = CType(resources.GetObject(StringResources.GetString(42306)), System.Drawing.Image)
        Me.Button12.Label = StringResources.GetString(42338)
        Me.Button12.Name = StringResources.GetString(42360)
        Me.Button12.ScreenTip = StringResources.GetString(42380)
        Me.Button12.ShowImage = True
        '
        'Button13
        '
        Me.Button13.Image = CType(resources.GetObject(StringResources.GetString(42410)), System.Drawing.Image)
        Me.Button13.Label = StringResources.GetString(42442)
        Me.Button13.Name = StringResources.GetString(42468)
        Me.Button13.ScreenTip = StringResources.GetString(42488)
        Me.Button13.ShowImage = True
        '
        'Button14
        '
        Me.Button14.Image = CType(resources.GetObject(StringResources.GetString(42522)), System.Drawing.Image)
        Me.Button14.Label = StringResources.GetString(42554)
        Me.Button14.Name = StringResources.GetString(42578)
        Me.Button14.ScreenTip = StringResources.GetString(42598)
        Me.Button14.ShowImage = True
        '
        'Button15
        '
        Me.Button15.Image = CType(resources.GetObject(StringResources.GetString(42638)), System.Drawing.Image)
        Me.Button15.Label = StringResources.GetString(42670)
        Me.Button15.Name = StringResources.GetString(42694)
        Me.Button15.ScreenTip = StringResources.GetString(42714)
        Me.Button15.ShowImage = True
        '
        'Group3
        '
        Me.Group3.Items.Add(Me.Menu5)
        Me.Group3.Items.Add(Me.Button17)
        Me.Group3.Items.Add(Me.Button18)
        Me.Group3.Items.Add(Me.Button19)
        Me.Group3.Items.Add(Me.Menu4)
        Me.Group3.Items.Add(Me.Menu3)
        Me.Group3.Items.Add(Me.Menu6)
        Me.Group3.Items.Add(Me.Button34)
        Me.Group3.Items.Add(Me.Button35)
        Me.Group3.Label = StringResources.GetString(42758)
        Me.Group3.Name = StringResources.GetString(42776)
        '
        'Menu5
        '
        Me.Menu5.Image = CType(resources.GetObject(StringResources.GetString(42792)), System.Drawing.Image)
        Me.Menu5.Items.Add(Me.Button40)
        Me.Menu5.Items.Add(Me.Button20)
        Me.Menu5.Label = StringResources.GetString(42818)
        Me.Menu5.Name = StringResources.GetString(42842)
        Me.Menu5.ShowImage = True
        '
        'Button40
        '
        Me.Button40.Image = CType(resources.GetObject(StringResources.GetString(42856)), System.Drawing.Image)
        Me.Button40.Label = StringResources.GetString(42888)
        Me.Button40.Name = StringResources.GetString(42924)
        Me.Button40.ScreenTip = StringResources.GetString(42944)
        Me.Button40.ShowImage = True
        '
        'Button20
        '
        Me.Button20.Image = CType(resources.GetObject(StringResources.GetString(43006)), System.Drawing.Image)
        Me.Button20.Label = StringResources.GetString(43038)
        Me.Button20.Name = StringResources.GetString(43074)
        Me.Button20.ScreenTip = StringResources.GetString(43094)
        Me.Button20.ShowImage = True
        '
        'Button17
        '
        Me.Button17.Image = CType(resources.GetObject(StringResources.GetString(43156)), System.Drawing.Image)
        Me.Button17.Label = StringResources.GetString(43188)
        Me.Button17.Name = StringResources.GetString(43214)
        Me.Button17.ScreenTip = StringResources.GetString(43234)
        Me.Button17.ShowImage = True
        '
        'Button18
        '
        Me.Button18.Image = CType(resources.GetObject(StringResources.GetString(43276)), System.Drawing.Image)
        Me.Button18.Label = StringResources.GetString(43308)
        Me.Button18.Name = StringResources.GetString(43334)
        Me.Button18.ScreenTip = StringResources.GetString(43354)
        Me.Button18.ShowImage = True
        '
        'Button19
        '
        Me.Button19.Image = CType(resources.GetObject(StringResources.GetString(43428)), System.Drawing.Image)
        Me.Button19.Label = StringResources.GetString(43460)
        Me.Button19.Name = StringResources.GetString(43482)
        Me.Button19.ScreenTip = StringResources.GetString(43502)
        Me.Button19.ShowImage = True
        '
        'Menu4
        '
        Me.Menu4.Image = CType(resources.GetObject(StringResources.GetString(43540)), System.Drawing.Image)
        Me.Menu4.Items.Add(Me.Button39)
        Me.Menu4.Items.Add(Me.Button16)
        Me.Menu4.Label = StringResources.GetString(43566)
        Me.Menu4.Name = StringResources.GetString(43586)
        Me.Menu4.ShowImage = True
        '
        'Button39
        '
        Me.Button39.Image = CType(resources.GetObject(StringResources.GetString(43600)), System.Drawing.Image)
        Me.Button39.Label = StringResources.GetString(43632)
        Me.Button39.Name = StringResources.GetString(43664)
        Me.Button39.ScreenTip = StringResources.GetString(43684)
        Me.Button39.ShowImage = True
        '
        'Button16
        '
        Me.Button16.Image = CType(resources.GetObject(StringResources.GetString(43750)), System.Drawing.Image)
        Me.Button16.Label = StringResources.GetString(43782)
        Me.Button16.Name = StringResources.GetString(43814)
        Me.Button16.ScreenTip = StringResources.GetString(43834)
        Me.Button16.ShowImage = True
        '
        'Menu3
        '
        Me.Menu3.Image = CType(resources.GetObject(StringResources.GetString(43900)), System.Drawing.Image)
        Me.Menu3.Items.Add(Me.Button21)
        Me.Menu3.Items.Add(Me.Button36)
        Me.Menu3.Label = StringResources.GetString(43926)
        Me.Menu3.Name = StringResources.GetString(43946)
        Me.Menu3.ShowImage = True
        '
        'Button21
        '
        Me.Button21.Image = CType(resources.GetObject(StringResources.GetString(43960)), System.Drawing.Image)
        Me.Button21.Label = StringResources.GetString(43992)
        Me.Button21.Name = StringResources.GetString(44016)
        Me.Button21.ScreenTip = StringResources.GetString(44036)
        Me.Button21.ShowImage = True
        '
        'Button36
        '
        Me.Button36.Image = CType(resources.GetObject(StringResources.GetString(44068)), System.Drawing.Image)
        Me.Button36.Label = StringResources.GetString(44100)
        Me.Button36.Name = StringResources.GetString(44136)
        Me.Button36.ScreenTip = StringResources.GetString(44156)
        Me.Button36.ShowImage = True
        '
        'Menu6
        '
        Me.Menu6.Image = CType(resources.GetObject(StringResources.GetString(44200)), System.Drawing.Image)
        Me.Menu6.Items.Add(Me.Button33)
        Me.Menu6.Items.Add(Me.Button41)
        Me.Menu6.Label = StringResources.GetString(44226)
        Me.Menu6.Name = StringResources.GetString(44242)
        Me.Menu6.ShowImage = True
        '
        'Button33
        '
        Me.Button33.Image = CType(resources.GetObject(StringResources.GetString(44256)), System.Drawing.Image)
        Me.Button33.Label = StringResources.GetString(44288)
        Me.Button33.Name = StringResources.GetString(44304)
        Me.Button33.ScreenTip = StringResources.GetString(44324)
        Me.Button33.ShowImage = True
        '
        'Button41
        '
        Me.Button41.Image = CType(resources.GetObject(StringResources.GetString(44370)), System.Drawing.Image)
        Me.Button41.Label = StringResources.GetString(44402)
        Me.Button41.Name = StringResources.GetString(44424)
        Me.Button41.ScreenTip = StringResources.GetString(44444)
        Me.Button41.ShowImage = True
        '
        'Button34
        '
        Me.Button34.Image = CType(resources.GetObject(StringResources.GetString(44482)), System.Drawing.Image)
        Me.Button34.Label = StringResources.GetString(44514)
        Me.Button34.Name = StringResources.GetString(44534)
        Me.Button34.ScreenTip = StringResources.GetString(44554)
        Me.Button34.ShowImage = True
        '
        'Button35
        '
        Me.Button35.Image = CType(resources.GetObject(StringResources.GetString(44610)), System.Drawing.Image)
        Me.Button35.Label = StringResources.GetString(44642)
        Me.Button35.Name = StringResources.GetString(44664)
        Me.Button35.ScreenTip = StringResources.GetString(44684)
        Me.Button35.ShowImage = True
        '
        'Group4
        '
        Me.Group4.Items.Add(Me.Button22)
        Me.Group4.Items.Add(Me.Button23)
        Me.Group4.Items.Add(Me.Button24)
        Me.Group4.Items.Add(Me.Button25)
        Me.Group4.Items.Add(Me.Menu2)
        Me.Group4.Items.Add(Me.Button26)
        Me.Group4.Label = StringResources.GetString(44736)
        Me.Group4.Name = StringResources.GetString(44758)
        '
        'Button22
        '
        Me.Button22.Image = CType(resources.GetObject(StringResources.GetString(44774)), System.Drawing.Image)
        Me.Button22.Label = StringResources.GetString(44806)
        Me.Button22.Name = StringResources.GetString(44836)
        Me.Button22.ScreenTip = StringResources.GetString(44856)
        Me.Button22.ShowImage = True
        '
        'Button23
        '
        Me.Button23.Image = CType(resources.GetObject(StringResources.GetString(44908)), System.Drawing.Image)
        Me.Button23.Label = StringResources.GetString(44940)
        Me.Button23.Name = StringResources.GetString(44974)
        Me.Button23.ScreenTip = StringResources.GetString(44994)
        Me.Button23.ShowImage = True
        '
        'Button24
        '
        Me.Button24.Image = CType(resources.GetObject(StringResources.GetString(45046)), System.Drawing.Image)
        Me.Button24.Label = StringResources.GetString(45078)
        Me.Button24.Name = StringResources.GetString(45108)
        Me.Button24.ScreenTip = StringResources.GetString(45128)
        Me.Button24.ShowImage = True
        '
        'Button25
        '
        Me.Button25.Image = CType(resources.GetObject(StringResources.GetString(45180)), System.Drawing.Image)
        Me.Button25.Label = StringResources.GetString(45212)
        Me.Button25.Name = StringResources.GetString(45242)
        Me.Button25.ScreenTip = StringResources.GetString(45262)
        Me.Button25.ShowImage = True
        '
        'Menu2
        '
        Me.Menu2.Image = CType(resources.GetObject(StringResources.GetString(45308)), System.Drawing.Image)
        Me.Menu2.Items.Add(Me.Button27)
        Me.Menu2.Items.Add(Me.Button28)
        Me.Menu2.Label = StringResources.GetString(45334)
        Me.Menu2.Name = StringResources.GetString(45362)
        Me.Menu2.ShowImage = True
        '
        'Button27
        '
        Me.Button27.Image = CType(resources.GetObject(StringResources.GetString(45376)), System.Drawing.Image)
        Me.Button27.Label = StringResources.GetString(45408)
        Me.Button27.Name = StringResources.GetString(45442)
        Me.Button27.ScreenTip = StringResources.GetString(45462)
        Me.Button27.ShowImage = True
        '
        'Button28
        '
        Me.Button28.Image = CType(resources.GetObject(StringResources.GetString(45504)), System.Drawing.Image)
        Me.Button28.Label = StringResources.GetString(45536)
        Me.Button28.Name = StringResources.GetString(45576)
        Me.Button28.ScreenTip = StringResources.GetString(45596)
        Me.Button28.ShowImage = True
        '
        'Button26
        '
        Me.Button26.Image = CType(resources.GetObject(StringResources.GetString(45644)), System.Drawing.Image)
        Me.Button26.Label = StringResources.GetString(45676)
        Me.Button26.Name = StringResources.GetString(45702)
        Me.Button26.ScreenTip = StringResources.GetString(45722)
        Me.Button26.ShowImage = True
        '
        'Group5
        '
        Me.Group5.Items.Add(Me.Button29)
        Me.Group5.Items.Add(Me.Button30)
        Me.Group5.Items.Add(Me.Button31)
        Me.Group5.Items.Add(Me.Button32)
        Me.Group5.Label = StringResources.GetString(45776)
        Me.Group5.Name = StringResources.GetString(45790)
        '
        'Button29
        '
        Me.Button29.Image = CType(resources.GetObject(StringResources.GetString(45806)), System.Drawing.Image)
        Me.Button29.Label = StringResources.GetString(45838)
        Me.Button29.Name = StringResources.GetString(45850)
        Me.Button29.ScreenTip = StringResources.GetString(45870)
        Me.Button29.ShowImage = True
        '
        'Button30
        '
        Me.Button30.Image = CType(resources.GetObject(StringResources.GetString(45894)), System.Drawing.Image)
        Me.Button30.Label = StringResources.GetString(45926)
        Me.Button30.Name = StringResources.GetString(45938)
        Me.Button30.ScreenTip = StringResources.GetString(45958)
        Me.Button30.ShowImage = True
        '
        'Button31
        '
        Me.Button31.Image = CType(resources.GetObject(StringResources.GetString(45994)), System.Drawing.Image)
        Me.Button31.Label = StringResources.GetString(46026)
        Me.Button31.Name = StringResources.GetString(46038)
        Me.Button31.ScreenTip = StringResources.GetString(46058)
        Me.Button31.ShowImage = True
        '
        'Button32
        '
        Me.Button32.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button32.Image = CType(resources.GetObject(StringResources.GetString(46088)), System.Drawing.Image)
        Me.Button32.Label = StringResources.GetString(46120)
        Me.Button32.Name = StringResources.GetString(46128)
        Me.Button32.ShowImage = True
        '
        'Ribbon1
        '
        Me.Name = StringResources.GetString(46148)
        Me.RibbonType = StringResources.GetString(46166)
        Me.Tabs.Add(Me.Tab1)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.Group1.ResumeLayout(False)
        Me.Group1.PerformLayout()
        Me.Group2.ResumeLayout(False)
        Me.Group2.PerformLayout()
        Me.Group3.ResumeLayout(False)
        Me.Group3.PerformLayout()
        Me.Group4.ResumeLayout(False)
        Me.Group4.PerformLayout()
        Me.Group5.ResumeLayout(False)
        Me.Group5.PerformLayout()
    End Sub

    ''' <summary>
    ''' Handles clauses only work on fields declared WithEvents. Removing WithEvents from a button
    ''' breaks the build of its handler.
    ''' </summary>
    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    ''' <summary>
    ''' These fields are assigned once, in InitializeComponent; their declaration order is not the
    ''' ribbon order, which comes only from the Items.Add calls there, so moving a control on the
    ''' ribbon means changing those calls.
    ''' </summary>
    Friend WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents SplitButton1 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents Button1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button2 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButton2 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    ''' <summary>
    ''' Menu1 sits inside SplitButton2 and holds Button4, Button5, Button6 and Button42, in that
    ''' order.
    ''' </summary>
    Friend WithEvents Menu1 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents Button4 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button5 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button6 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button3 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button7 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button8 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button9 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group2 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button10 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button11 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button12 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button13 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button14 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button15 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group3 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button17 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button18 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button19 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group4 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button22 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button23 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button24 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button25 As Microsoft.Office.Tools.Ribbon.RibbonButton
    ''' <summary>
    ''' Menu2 is the fifth item of Group4, between Button25 and Button26, and holds Button27 and
    ''' Button28.
    ''' </summary>
    Friend WithEvents Menu2 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents Button27 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button28 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button26 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group5 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button29 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button30 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button31 As Microsoft.Office.Tools.Ribbon.RibbonButton
    ''' <summary>
    ''' Button32 is the only control in Group5 set to RibbonControlSizeLarge; the other three Group5
    ''' buttons keep the default size.
    ''' </summary>
    Friend WithEvents Button32 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button33 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button34 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button35 As Microsoft.Office.Tools.Ribbon.RibbonButton
    ''' <summary>
    ''' Menu3 is an item of Group3 and holds Button21 and Button36.
    ''' </summary>
    Friend WithEvents Menu3 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents Button36 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button21 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button37 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button38 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button39 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button40 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button41 As Microsoft.Office.Tools.Ribbon.RibbonButton
    ''' <summary>
    ''' Menu6 in Group3 holds Button33 and Button41; Button34 and Button35 follow it as direct items
    ''' of Group3.
    ''' </summary>
    Friend WithEvents Menu6 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents Button42 As Microsoft.Office.Tools.Ribbon.RibbonButton
    ''' <summary>
    ''' Button43 is the last item of SplitButton2 and the only control that InitializeComponent
    ''' hides.
    ''' </summary>
    Friend WithEvents Button43 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button44 As Microsoft.Office.Tools.Ribbon.RibbonButton
    ''' <summary>
    ''' Menu4 is the fifth item of Group3, after Button19, and holds Button39 and Button16.
    ''' </summary>
    Friend WithEvents Menu4 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents Button16 As Microsoft.Office.Tools.Ribbon.RibbonButton
    ''' <summary>
    ''' Menu5 is the first item of Group3 and holds Button40 then Button20.
    ''' </summary>
    Friend WithEvents Menu5 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents Button20 As Microsoft.Office.Tools.Ribbon.RibbonButton

    ''' <summary>
    ''' On Error Resume Next covers the whole load. If the Software\CTExcel key is missing,
    ''' onlineReg is Nothing and each GetValue line is skipped. SharedState.Zcm and renn then keep
    ''' their previous values, and Antony stays Nothing, which compares equal to "". So a missing
    ''' key shows the welcome window.
    ''' </summary>
    Private Sub Ribbon1_Load(ByVal e As System.Object, ByVal o As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim Antony$
        Dim key As RegistryKey = Microsoft.Win32.Registry.CurrentUser
        ' OpenSubKey without a second argument opens the key read-only, which is enough because
        ' Load only reads from it.
        Dim onlineReg As RegistryKey = key.OpenSubKey("Software\CTExcel")
        SharedState.Zcm = onlineReg.GetValue("zc")
        SharedState.renn = onlineReg.GetValue("na")
        ' The $ suffix makes Antony a String, so the value is converted on assignment: a DWORD 1
        ' becomes "1" and skips the window, while a value that cannot convert raises an error that
        ' is skipped, leaving Antony Nothing and showing the window.
        Antony = onlineReg.GetValue("vd")
        ' ToUpper is applied first because Like compares case-sensitively under the default Option
        ' Compare Binary. This makes "\Groups\" in the Excel path match the upper-case pattern.
        If AddInHost.ThisAddIn.Application.Path.ToUpper Like "*\GROUPS\*" Then GoTo 36456

        ' An empty gggg makes the Button30 handler show its message and exit without opening a
        ' window.
        SharedState.gggg = ""
        ' Reached only when the upper-cased Excel path lacks \GROUPS\. For example, C:\Program
        ' Files\Office becomes C:\PROGRAM FILES\OFFICE, which does not match and lands here, while
        ' C:\Groups\Office becomes C:\GROUPS\OFFICE and jumps to 36456; vd alone decides whether
        ' the window opens.
        If Antony$ = "" Then
            ' Any failure in ActivateTab is skipped under On Error Resume Next, so the welcome
            ' window is still shown.
            o.RibbonUI.ActivateTab("view值班1")
            ' A new FrFirst is created on every Load that reaches this line, and nothing in this
            ' class keeps the reference.
            Dim firstForm As New FrFirst()
            firstForm.Show()
        End If
        ' Without this Exit Sub the code would fall through into label 36456, overwrite gggg with
        ' a non-empty value and, if vd is empty, open a second FrFirst after activating another
        ' tab.
        Exit Sub

36456:
        ' On this path gggg is non-empty, and that is the only thing that lets the Button30
        ' handler open its window.
        SharedState.gggg = "动画管理"
        ' This branch differs from the one above only in the non-empty gggg and in activating
        ' view值班0 instead of view值班1; the vd test is the same.
        If Antony$ = "" Then
            o.RibbonUI.ActivateTab("view值班0")
            Dim groupsForm As New FrFirst()
            groupsForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' This only changes anything when the ClickToCallRibbon.Connect Description starts with
    ''' "PATH". It stops early if RALDELIARibbon.Connect already has LoadBehavior 3.
    ''' </summary>
    Sub wpst()
        ' Resume Next applies to every statement below, so each registry step that fails is
        ' skipped and the next one still runs; no error leaves this method.
        On Error Resume Next
        Dim key As RegistryKey = Microsoft.Win32.Registry.CurrentUser
        ' A missing key leaves onlineReg Nothing, and the following lines fail silently under
        ' Resume Next. The Like test on an empty jcvtx is then False, so nothing is changed.
        Dim onlineReg As RegistryKey = key.OpenSubKey("Software\Microsoft\Office\Excel\addins\ClickToCallRibbon.Connect")
        Dim jcvtx$ = onlineReg.GetValue("Description")
        onlineReg.Close()
        ' Like is case-sensitive here, so a Description of PATHS matches but Path does not.
        If jcvtx Like "PATH*" Then
            ' Registry key names ignore case, so the Addins spelling here and the addins spelling
            ' above address the same parent key.
            onlineReg = key.OpenSubKey("Software\Microsoft\Office\Excel\Addins\RALDELIARibbon.Connect")
            ' A DWORD LoadBehavior of 3 arrives as the string "3"; the test below compares "3"
            ' with 3 numerically and exits, so the loop and the writes run only for other values
            ' or a failed read.
            Dim dwshd$ = onlineReg.GetValue("LoadBehavior")
            onlineReg.Close()
            ' A missing LoadBehavior value leaves dwshd empty, and comparing "" with 3 raises a
            ' conversion error. Under Resume Next that error skips this If, so the loop below
            ' still runs.
            If dwshd = 3 Then Exit Sub
            ' Setting Connect changes which add-ins are loaded in the running Excel session. The
            ' registry writes below only take effect at the next start.
            For Each vsbx As Microsoft.Office.Core.COMAddIn In AddInHost.ThisAddIn.Application.COMAddIns
                ' Each loaded add-in is checked against both patterns, but one Description cannot
                ' begin with both characters, so no add-in is set twice.
                If vsbx.Description Like "腾*" Then vsbx.Connect = True
                If vsbx.Description Like "自*" Then vsbx.Connect = False
            Next
            ' tencentreg is the same HKEY_CURRENT_USER root as key, opened again here for the
            ' writable OpenSubKey calls.
            Dim tencentreg As RegistryKey = Registry.CurrentUser
            ' OpenSubKey needs True here to get a writable key. If the key is absent, allreg is
            ' Nothing and the SetValue error is skipped.
            Dim allreg As RegistryKey = tencentreg.OpenSubKey("Software\Microsoft\Office\Excel\Addins\ClickToCallRibbon.Connect", True)
            ' LoadBehavior 3 means load at startup and connected. 2 keeps the load-at-startup bit
            ' but leaves the add-in unconnected.
            allreg.SetValue("LoadBehavior", 2)
            ' Each key is closed before the next one is opened. The two writes are independent, so
            ' a missing ClickToCallRibbon.Connect key does not stop the RALDELIARibbon.Connect
            ' write.
            allreg.Close()
            allreg = tencentreg.OpenSubKey("Software\Microsoft\Office\Excel\Addins\RALDELIARibbon.Connect", True)
            ' Together with the early exit above, a later run after this write succeeds reads 3
            ' and stops before touching COMAddIns again.
            allreg.SetValue("LoadBehavior", 3)
            allreg.Close()
        End If
    End Sub

    ''' <summary>
    ''' The handler name differs from the control's; the Handles clause alone binds it to
    ''' SplitButton1, so renaming the method is harmless but removing the clause disconnects the
    ''' click.
    ''' </summary>
    Private Sub 关于软件_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles SplitButton1.Click
        ' Each click creates a new modeless window, so repeated clicks open separate instances
        ' that do not share state.
        Dim atkp As New 关于软件()
        atkp.Show()
    End Sub
    ''' <summary>
    ''' SplitButton1 and Button1 both open the same about window.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button1.Click
        Dim atkp As New 关于软件()
        atkp.Show()
    End Sub
    ''' <summary>
    ''' Button2 is the second item under SplitButton1, below Button1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button2.Click
        Dim atkp As New Help()
        atkp.Show()
    End Sub

    ''' <summary>
    ''' Button4 and Button5 both open G填充序号.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button4.Click
        Dim apvk As New G填充序号()
        apvk.Show()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button5.Click
        Dim apvk As New G填充序号()
        apvk.Show()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button6.Click
        Dim apvk As New G重排序号()
        apvk.Show()
    End Sub

    ''' <summary>
    ''' Apart from Button30, no handler in this class checks SharedState.gggg, so these forms open
    ''' whichever branch Ribbon1_Load took.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button3.Click
        Dim apvk As New 定位()
        apvk.Show()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button7.Click
        Dim apvk As New 目录文件夹()
        apvk.Show()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button8.Click
        Dim apvk As New G填充区域()
        apvk.Show()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button9.Click
        Dim apvk As New 数据对比()
        apvk.Show()
    End Sub

    ''' <summary>
    ''' Group2's six buttons, Button10 to Button15, are all direct items of the group, with no menu
    ''' or split button between them and the tab.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button10.Click
        Dim apvk As New 删除某内容所在行()
        apvk.Show()

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button11.Click
        Dim apvk As New 数据替换()

        apvk.Show()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button12.Click
        Dim apvk As New 单元格格式()
        apvk.Show()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button13.Click
        Dim apvk As New 删除某表()
        apvk.Show()
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button14.Click
        Dim apvk As New 数据合并汇总()
        apvk.Show()
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button15.Click
        Dim apvk As New 多表合并()
        apvk.Show()
    End Sub

    ''' <summary>
    ''' Button17, Button18 and Button19 are direct items of Group3, placed after Menu5 and before
    ''' Menu4.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button17.Click
        Dim apvk As New 打印项()
        apvk.Show()

    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button18.Click
        Dim apvk As New 顺序打印()
        apvk.Show()
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button19.Click
        Dim apvk As New 筛选打印()
        apvk.Show()
    End Sub

    ''' <summary>
    ''' Button21 is reached through Menu3, whose other item is Button36.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button21.Click
        Dim apvk As New 查找打印()
        apvk.Show()
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button22.Click
        Dim apvk As New 复制相应列()
        apvk.Show()
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button23.Click
        Dim apvk As New 合并同名表()
        apvk.Show()
    End Sub


    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button24.Click
        Dim apvk As New 销售排名()
        apvk.Show()
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button25.Click
        Dim apvk As New 下拉列表()
        apvk.Show()
    End Sub

    ''' <summary>
    ''' Button27 and Button28 open their forms from inside Menu2.
    ''' </summary>
    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button27.Click
        Dim apvk As New 导出为文本()
        apvk.Show()
    End Sub

    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button28.Click
        Dim apvk As New 提取数据到文本()
        apvk.Show()
    End Sub

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button26.Click
        Dim apvk As New 插入图片()
        apvk.Show()
    End Sub

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button29.Click
        Dim apvk As New 彩票()
        apvk.Show()
    End Sub

    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button30.Click
        On Error Resume Next
        ' On Error Resume Next here means a failure while creating or showing 数据恢复 is silently
        ' ignored.
        If SharedState.gggg = "" Then MsgBox("亲亲，未激活的按钮只有几个功能，需要激活才能使用更多功能！") : Exit Sub
        ' In this class only the label 36456 path of Ribbon1_Load sets gggg to a non-empty value,
        ' so that path is what lets this line run.
        Dim apvk As New 数据恢复()
        apvk.Show()
    End Sub

    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button31.Click
        Dim apvk As New Fs整理桌面()
        apvk.Show()
    End Sub
    ''' <summary>
    ''' Button32 is the large button at the end of Group5, so it appears bigger than the other three
    ''' items there.
    ''' </summary>
    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button32.Click
        Dim apvk As New 推荐工具()
        apvk.Show()
    End Sub

    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button35.Click
        Dim apvk As New 格式转换()
        apvk.Show()
    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button34.Click
        Dim apvk As New 图片转PDF()
        apvk.Show()
    End Sub

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button33.Click
        Dim apvk As New 自由排序()
        apvk.Show()
    End Sub

    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button36.Click
        Dim apvk As New 查找文件打印()
        apvk.Show()
    End Sub

    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button37.Click
        Dim apvk As New 提取数据()
        apvk.Show()
    End Sub

    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button38.Click
        Dim apvk As New 查找替换txt()
        apvk.Show()
    End Sub

    ''' <summary>
    ''' Button39 here and Button40 below open the same 模板表 form, from Menu4 and Menu5 respectively.
    ''' </summary>
    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button39.Click
        Dim apvk As New 模板表()
        apvk.Show()
    End Sub

    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button40.Click
        Dim apvk As New 模板表()
        apvk.Show()
    End Sub

    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button41.Click
        Dim apvk As New 自由数字排序()
        apvk.Show()
    End Sub

    ''' <summary>
    ''' Button42 is the fourth item of Menu1 and, unlike Button4 to Button6, has no SuperTip.
    ''' </summary>
    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button42.Click
        Dim apvk As New G数字自动补零()
        apvk.Show()
    End Sub

    ''' <summary>
    ''' Button43 is set to Visible = False in InitializeComponent, so this handler can only run if
    ''' that button is shown again.
    ''' </summary>
    Private Sub Button43_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button43.Click
        Dim apvk As New 查找网页修改()
        apvk.Show()
    End Sub

    Private Sub Button44_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button44.Click
        Dim apvk As New G无格式复制()
        apvk.Show()
    End Sub

    ''' <summary>
    ''' Button16 in Menu4 and Button20 in Menu5 both open 模板印N, and each click creates its own
    ''' instance.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button16.Click
        Dim apvk As New 模板印N()
        apvk.Show()
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button20.Click
        Dim apvk As New 模板印N()
        apvk.Show()
    End Sub


End Class
End Namespace
