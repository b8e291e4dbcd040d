' Stand-in for DevExpress, written for this project: the layout control. Items keep the places
' and sizes the designer gave them (no resizing to fit); each item's control is put in its item's
' box, ContentVisible shows or hides that control, and label items draw their Text.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports LayoutPadding = DevExpress.XtraLayout.Utils.Padding

Namespace DevExpress.XtraLayout.Utils

  ''' <summary>Spacing inside a layout item or group, given as left, right, top, bottom.</summary>
  Public Structure Padding
    Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
      Me.Left = left : Me.Right = right : Me.Top = top : Me.Bottom = bottom
    End Sub
    Public Property Left As Integer
    Public Property Right As Integer
    Public Property Top As Integer
    Public Property Bottom As Integer
  End Structure

End Namespace

Namespace DevExpress.XtraLayout

  Public Enum SizeConstraintsType : [Default] : SupportHorzAlignment : Custom : End Enum

  Public Class OptionsCustomizationForm
    Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
  End Class

  Public MustInherit Class BaseLayoutItem
    Implements ISupportInitialize

    Private _text As String = ""
    Private _padding As LayoutPadding?
    Friend Owner As LayoutControl

    Public Property AllowHotTrack As Boolean = True
    Public Property CustomizationFormText As String = ""
    Public Property Location As Point
    Public Property Size As Size
    Public Property MinSize As Size
    Public Property MaxSize As Size
    Public Property SizeConstraintsType As SizeConstraintsType
    Public Property Name As String = ""
    Public Property TextSize As Size
    Public Property TextVisible As Boolean = True

    Public Property Text As String
      Get
        Return _text
      End Get
      Set(value As String)
        _text = If(value, "")
        Owner?.RefreshItems()
      End Set
    End Property

    Public Property Padding As LayoutPadding
      Get
        Return If(_padding, DefaultPadding)
      End Get
      Set(value As LayoutPadding)
        _padding = value
        Owner?.RefreshItems()
      End Set
    End Property

    Friend Overridable ReadOnly Property DefaultPadding As LayoutPadding
      Get
        Return New LayoutPadding(2, 2, 2, 2)
      End Get
    End Property

    Friend Overridable Sub SetOwner(owner As LayoutControl)
      Me.Owner = owner
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      Owner?.RefreshItems()
    End Sub
  End Class

  Public Class LayoutControlItem
    Inherits BaseLayoutItem

    Private _control As Control
    Private _contentVisible As Boolean = True

    Public Property ControlAlignment As ContentAlignment = ContentAlignment.MiddleCenter

    Public Property Control As Control
      Get
        Return _control
      End Get
      Set(value As Control)
        _control = value
        If value IsNot Nothing Then value.Visible = _contentVisible
        Owner?.RefreshItems()
      End Set
    End Property

    ''' <summary>Shows or hides the item's control.</summary>
    Public Property ContentVisible As Boolean
      Get
        Return _contentVisible
      End Get
      Set(value As Boolean)
        _contentVisible = value
        If _control IsNot Nothing Then _control.Visible = value
      End Set
    End Property
  End Class

  Public Class EmptySpaceItem
    Inherits BaseLayoutItem
  End Class

  Public Class SimpleLabelItem
    Inherits BaseLayoutItem

    Public Sub New()
      AddHandler AppearanceItemCaption.Changed, Sub() Owner?.RefreshItems()
    End Sub

    Public ReadOnly Property AppearanceItemCaption As New AppearanceObject()
  End Class

  Public Class LayoutControlGroup
    Inherits BaseLayoutItem

    Public Sub New()
      AddHandler Items.Changed, Sub()
                     SetOwner(Owner)
                     Owner?.RefreshItems()
                   End Sub
    End Sub

    Public ReadOnly Property Items As New NotifyingCollection(Of BaseLayoutItem)()
    Public Property EnableIndentsWithoutBorders As DefaultBoolean = DefaultBoolean.Default
    ''' <summary>
    ''' Stored but never read. This stub draws no group border or caption, whereas the library's
    ''' layout groups draw a captioned frame around their items while this is True.
    ''' </summary>
    Public Property GroupBordersVisible As Boolean = True

    Friend Overrides ReadOnly Property DefaultPadding As LayoutPadding
      Get
        Return New LayoutPadding(10, 10, 10, 10)
      End Get
    End Property

    Friend Overrides Sub SetOwner(owner As LayoutControl)
      MyBase.SetOwner(owner)
      For Each it As BaseLayoutItem In Items
        it.SetOwner(owner)
      Next
    End Sub
  End Class

  Public Class LayoutControl
    Inherits Panel
    Implements ISupportInitialize

    Private _root As LayoutControlGroup

    Public Sub New()
      SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

    Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm()

    Public Property Root As LayoutControlGroup
      Get
        Return _root
      End Get
      Set(value As LayoutControlGroup)
        _root?.SetOwner(Nothing)
        _root = value
        _root?.SetOwner(Me)
        RefreshItems()
      End Set
    End Property

    Friend Sub RefreshItems()
      PerformLayout()
      Invalidate()
    End Sub

    ''' <summary>Every non-group item with its box in this control's coordinates.</summary>
    Private Iterator Function Boxes(group As LayoutControlGroup, origin As Point) As IEnumerable(Of Tuple(Of BaseLayoutItem, Rectangle))
      Dim o As New Point(origin.X + group.Padding.Left, origin.Y + group.Padding.Top)
      For Each it As BaseLayoutItem In group.Items
        Dim box As New Rectangle(o.X + it.Location.X, o.Y + it.Location.Y, it.Size.Width, it.Size.Height)
        If TypeOf it Is LayoutControlGroup Then
          For Each inner In Boxes(DirectCast(it, LayoutControlGroup), box.Location)
            Yield inner
          Next
        Else
          Dim p As LayoutPadding = it.Padding
          Yield Tuple.Create(it, New Rectangle(box.X + p.Left, box.Y + p.Top, box.Width - p.Left - p.Right, box.Height - p.Top - p.Bottom))
        End If
      Next
    End Function

    Private Function TextWidth(it As BaseLayoutItem, font As Font) As Integer
      If Not it.TextVisible OrElse it.Text = "" Then Return 0
      Return If(it.TextSize.Width > 0, it.TextSize.Width, TextRenderer.MeasureText(it.Text, font).Width) + 5
    End Function

    Protected Overrides Sub OnLayout(e As LayoutEventArgs)
      MyBase.OnLayout(e)
      If _root Is Nothing Then Return
      For Each b In Boxes(_root, Point.Empty)
        Dim lci As LayoutControlItem = TryCast(b.Item1, LayoutControlItem)
        If lci Is Nothing OrElse lci.Control Is Nothing Then Continue For
        Dim r As Rectangle = b.Item2
        Dim tw As Integer = TextWidth(lci, Font)
        r = New Rectangle(r.X + tw, r.Y, Math.Max(0, r.Width - tw), Math.Max(0, r.Height))
        If lci.MaxSize.Width > 0 Then r.Width = Math.Min(r.Width, lci.MaxSize.Width - lci.Padding.Left - lci.Padding.Right)
        If lci.MaxSize.Height > 0 Then r.Height = Math.Min(r.Height, lci.MaxSize.Height - lci.Padding.Top - lci.Padding.Bottom)
        ' Only custom-constrained items stretch their control down; others keep its height.
        If lci.SizeConstraintsType <> SizeConstraintsType.Custom Then r.Height = Math.Min(r.Height, lci.Control.Height)
        lci.Control.Bounds = r
      Next
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      If _root Is Nothing Then Return
      For Each b In Boxes(_root, Point.Empty)
        Dim lbl As SimpleLabelItem = TryCast(b.Item1, SimpleLabelItem)
        Dim font As Font = If(lbl IsNot Nothing AndAlso lbl.AppearanceItemCaption.Font IsNot Nothing, lbl.AppearanceItemCaption.Font, Me.Font)
        Dim fore As Color = If(lbl IsNot Nothing AndAlso Not lbl.AppearanceItemCaption.ForeColor.IsEmpty, lbl.AppearanceItemCaption.ForeColor, ForeColor)
        Dim r As Rectangle = b.Item2
        If lbl Is Nothing Then
          If TypeOf b.Item1 IsNot LayoutControlItem Then Continue For
          r.Width = TextWidth(b.Item1, font)
        End If
        If b.Item1.TextVisible AndAlso b.Item1.Text <> "" Then
          TextRenderer.DrawText(e.Graphics, b.Item1.Text, font, r, fore,
                     TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End If
      Next
    End Sub

    ''' <summary>
    ''' The body is empty, so each change made while designer code runs still calls RefreshItems
    ''' right away. The library's LayoutControl holds back layout updates between BeginInit and
    ''' EndInit.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      RefreshItems()
    End Sub
  End Class

End Namespace
