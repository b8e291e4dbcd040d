' Stand-in for DevExpress, written for this project: the tab control and the bar manager whose
' status bar is drawn by the bottom dock control as one Label per item.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraTab

  Public Enum TabHeaderLocation : Top : Bottom : Left : Right : End Enum

  Public Class XtraTabPage
    Inherits TabPage
  End Class

  ''' <summary>A TabControl: SelectedTabPage is its SelectedTab, HeaderLocation its Alignment.</summary>
  Public Class XtraTabControl
    Inherits TabControl
    Implements ISupportInitialize

    Private _pending As XtraTabPage
    Private _header As TabHeaderLocation

    Public Property HeaderLocation As TabHeaderLocation
      Get
        Return _header
      End Get
      Set(value As TabHeaderLocation)
        _header = value
        Alignment = CType([Enum].Parse(GetType(TabAlignment), value.ToString()), TabAlignment)
      End Set
    End Property

    ''' <summary>The page shown; a page not yet added is shown as soon as it is added.</summary>
    Public Property SelectedTabPage As XtraTabPage
      Get
        Return TryCast(SelectedTab, XtraTabPage)
      End Get
      Set(value As XtraTabPage)
        If value Is Nothing Then Return
        If TabPages.Contains(value) Then
          _pending = Nothing
          SelectedTab = value
        Else
          _pending = value
        End If
      End Set
    End Property

    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
      MyBase.OnControlAdded(e)
      If _pending IsNot Nothing AndAlso e.Control Is _pending Then SelectedTabPage = _pending
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      If _pending IsNot Nothing Then SelectedTabPage = _pending
    End Sub
  End Class

End Namespace

Namespace DevExpress.XtraBars

  Public Enum BarCanDockStyle : Floating = 1 : Top = 2 : Left = 4 : Right = 8 : Bottom = 16 : All = 31 : End Enum

  Public Enum BarDockStyle : None : Top : Left : Right : Bottom : End Enum

  Public Enum BarStaticItemSize : None : Content : Spring : End Enum

  Public Class BarItemAppearance
    Public ReadOnly Property Normal As New AppearanceObject()
  End Class

  Public Class BarOptions
    ''' <summary>
    ''' These options are kept but have no effect here. No bar offers a quick-customization button
    ''' or draws a drag border, unlike the library's bars.
    ''' </summary>
    Public Property AllowQuickCustomization As Boolean = True
    Public Property DrawDragBorder As Boolean = True
    Public Property UseWholeRow As Boolean
  End Class

  ''' <summary>An item of a bar; changes to its caption, colours or tip reach the manager's dock controls.</summary>
  Public MustInherit Class BarItem
    Inherits Component

    Private _caption As String = ""
    Private _superTip As SuperToolTip
    Friend Manager As BarManager

    Protected Sub New()
      AddHandler ItemAppearance.Normal.Changed, AddressOf OnChanged
    End Sub

    Public Property Id As Integer
    Public Property Name As String = ""
    Public ReadOnly Property ItemAppearance As New BarItemAppearance()

    Public Property Caption As String
      Get
        Return _caption
      End Get
      Set(value As String)
        _caption = If(value, "") : OnChanged(Me, EventArgs.Empty)
      End Set
    End Property

    Public Property SuperTip As SuperToolTip
      Get
        Return _superTip
      End Get
      Set(value As SuperToolTip)
        If _superTip IsNot Nothing Then RemoveHandler _superTip.Items.Changed, AddressOf OnChanged
        _superTip = value
        If _superTip IsNot Nothing Then AddHandler _superTip.Items.Changed, AddressOf OnChanged
        OnChanged(Me, EventArgs.Empty)
      End Set
    End Property

    Private Sub OnChanged(sender As Object, e As EventArgs)
      Manager?.OnChanged()
    End Sub
  End Class

  Public Class BarStaticItem
    Inherits BarItem

    Public Property AutoSize As BarStaticItemSize = BarStaticItemSize.Content
    Public Property Size As Size
    Public Property TextAlignment As StringAlignment = StringAlignment.Near
    Public Property Width As Integer
  End Class

  Public Class LinkPersistInfo
    Public Sub New(item As BarItem)
      Me.New(item, False)
    End Sub

    Public Sub New(item As BarItem, beginGroup As Boolean)
      Me.Item = item
      Me.BeginGroup = beginGroup
    End Sub

    Public ReadOnly Property Item As BarItem
    Public ReadOnly Property BeginGroup As Boolean
  End Class

  Public Class Bar
    Friend Manager As BarManager

    Public Sub New()
      AddHandler LinksPersistInfo.Changed, Sub() Manager?.OnChanged()
      AddHandler BarAppearance.Normal.Changed, Sub() Manager?.OnChanged()
    End Sub

    Public ReadOnly Property BarAppearance As New BarItemAppearance()
    Public ReadOnly Property LinksPersistInfo As New NotifyingCollection(Of LinkPersistInfo)()
    Public ReadOnly Property OptionsBar As New BarOptions()
    Public Property BarName As String = ""
    Public Property Text As String = ""
    Public Property CanDockStyle As BarCanDockStyle = BarCanDockStyle.All
    Public Property DockStyle As BarDockStyle
    Public Property DockCol As Integer
    Public Property DockRow As Integer
  End Class

  ''' <summary>Holds the bars and items; the dock controls on the form draw them.</summary>
  Public Class BarManager
    Inherits Component
    Implements ISupportInitialize

    Private _statusBar As Bar

    Public Sub New()
      AddHandler Bars.Changed, Sub()
                    For Each b As Bar In Bars : b.Manager = Me : Next
                    OnChanged()
                  End Sub
      AddHandler Items.Changed, Sub()
                     For Each i As BarItem In Items : i.Manager = Me : Next
                     OnChanged()
                   End Sub
      AddHandler DockControls.Changed, Sub()
                        For Each d As BarDockControl In DockControls : d.Manager = Me : Next
                      End Sub
    End Sub

    Public Sub New(container As IContainer)
      Me.New()
      container?.Add(Me)
    End Sub

    Public ReadOnly Property Bars As New NotifyingCollection(Of Bar)()
    Public ReadOnly Property Items As New NotifyingCollection(Of BarItem)()
    Public ReadOnly Property DockControls As New NotifyingCollection(Of BarDockControl)()
    Public Property Form As Control
    Public Property MaxItemId As Integer

    Public Property StatusBar As Bar
      Get
        Return _statusBar
      End Get
      Set(value As Bar)
        _statusBar = value
        If value IsNot Nothing Then value.Manager = Me
        OnChanged()
      End Set
    End Property

    Friend Sub OnChanged()
      For Each d As BarDockControl In DockControls
        d.RefreshBar()
      Next
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      OnChanged()
    End Sub
  End Class

  ''' <summary>
  ''' A docked strip of the form. The one docked at the bottom shows the manager's status bar:
  ''' one Label per item link, in link order (Text = Caption, BackColor/ForeColor from
  ''' ItemAppearance.Normal, Tag = the item, tooltip = the SuperTip's lines).
  ''' </summary>
  Public Class BarDockControl
    Inherits Control

    Private _manager As BarManager
    Private ReadOnly _tips As New ToolTip()

    Public Property Manager As BarManager
      Get
        Return _manager
      End Get
      Set(value As BarManager)
        _manager = value
        If value IsNot Nothing AndAlso Not value.DockControls.Contains(Me) Then value.DockControls.Add(Me)
        RefreshBar()
      End Set
    End Property

    Protected Overrides Sub OnDockChanged(e As EventArgs)
      MyBase.OnDockChanged(e)
      RefreshBar()
    End Sub

    Friend Sub RefreshBar()
      ' Only a control docked at the bottom shows anything, and it shows only the StatusBar. Bars
      ' in Bars that are docked elsewhere are never drawn here, whereas the library's dock
      ' controls draw every bar docked on their side.
      Dim bar As Bar = If(Dock = DockStyle.Bottom AndAlso _manager IsNot Nothing, _manager.StatusBar, Nothing)
      Dim links As New List(Of LinkPersistInfo)
      If bar IsNot Nothing Then links.AddRange(bar.LinksPersistInfo.Where(Function(l) l.Item IsNot Nothing))
      If Controls.Count <> links.Count OrElse links.Where(Function(l, i) Controls(i).Tag IsNot l.Item).Any() Then
        Do While Controls.Count > 0
          Controls(0).Dispose()
        Loop
        For Each l As LinkPersistInfo In links
          Controls.Add(New Label With {.Tag = l.Item, .AutoSize = False, .UseMnemonic = False})
        Next
      End If
      For i As Integer = 0 To links.Count - 1
        Dim item As BarItem = links(i).Item
        Dim lbl As Label = DirectCast(Controls(i), Label)
        Dim look As AppearanceObject = item.ItemAppearance.Normal
        lbl.Text = item.Caption
        lbl.Font = If(look.Font, If(bar.BarAppearance.Normal.Font, Font))
        lbl.BackColor = If(look.BackColor.IsEmpty, BackColor, look.BackColor)
        lbl.ForeColor = If(look.ForeColor.IsEmpty, ForeColor, look.ForeColor)
        Dim st As BarStaticItem = TryCast(item, BarStaticItem)
        lbl.TextAlign = If(st IsNot Nothing AndAlso st.TextAlignment = StringAlignment.Far, ContentAlignment.MiddleRight,
                If(st IsNot Nothing AndAlso st.TextAlignment = StringAlignment.Center, ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft))
        ' A plain WinForms ToolTip showing the text from SuperTip.ToText stands in for the
        ' library's formatted super tooltip.
        _tips.SetToolTip(lbl, If(item.SuperTip Is Nothing, "", item.SuperTip.ToText()))
      Next
      PerformLayout()
      Invalidate()
    End Sub

    Protected Overrides Sub OnLayout(e As LayoutEventArgs)
      MyBase.OnLayout(e)
      Dim bar As Bar = If(_manager Is Nothing, Nothing, _manager.StatusBar)
      If bar Is Nothing OrElse Controls.Count = 0 Then Return
      Dim links = bar.LinksPersistInfo.Where(Function(l) l.Item IsNot Nothing).ToList()
      If links.Count <> Controls.Count Then Return
      Dim widths(links.Count - 1) As Integer
      Dim springs As Integer = 0, used As Integer = 0
      For i As Integer = 0 To links.Count - 1
        Dim st As BarStaticItem = TryCast(links(i).Item, BarStaticItem)
        If st IsNot Nothing AndAlso st.AutoSize = BarStaticItemSize.Spring Then
          widths(i) = -1 : springs += 1
        ElseIf st IsNot Nothing AndAlso st.AutoSize = BarStaticItemSize.None AndAlso st.Width > 0 Then
          widths(i) = st.Width
        Else
          widths(i) = TextRenderer.MeasureText(Controls(i).Text, Controls(i).Font).Width + 16
        End If
        If widths(i) > 0 Then used += widths(i)
        If links(i).BeginGroup Then used += 3
      Next
      Dim rest As Integer = Math.Max(0, ClientSize.Width - used)
      Dim x As Integer = 0
      For i As Integer = 0 To links.Count - 1
        If links(i).BeginGroup Then x += 3
        Dim w As Integer = If(widths(i) < 0, rest \ Math.Max(1, springs), widths(i))
        Controls(i).SetBounds(x, 0, w, ClientSize.Height)
        x += w
      Next
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
      If disposing Then _tips.Dispose()
      MyBase.Dispose(disposing)
    End Sub
  End Class

End Namespace
