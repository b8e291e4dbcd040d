' Stand-in for DevExpress, written for this project: the tile control. Each tile is a child
' Button (Tag = its TileItem, Name = the item's Name, Text = its text elements) drawn from the item,
' so a real click, or PerformClick on a shown form, selects the tile and raises ItemClick.
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors

  Public Enum TileItemSize : [Default] : Small : Medium : Wide : Large : End Enum

  Public Enum TileItemContentAlignment : [Default] : TopLeft : TopCenter : TopRight : MiddleLeft : MiddleCenter : MiddleRight : BottomLeft : BottomCenter : BottomRight : End Enum

  Public Class TileItemAppearances
    Public ReadOnly Property Normal As New AppearanceObject()
    Public ReadOnly Property Selected As New AppearanceObject()
  End Class

  Public Class TileItemElementImageOptions
    Public Property Image As Image
    Public Property ImageAlignment As TileItemContentAlignment
  End Class

  ''' <summary>A picture or a text of a tile; set before the element is added to an item.</summary>
  Public Class TileItemElement
    Public ReadOnly Property ImageOptions As New TileItemElementImageOptions()
    Public Property Text As String = ""
    Public Property TextAlignment As TileItemContentAlignment

    Public Property Image As Image
      Get
        Return ImageOptions.Image
      End Get
      Set(value As Image)
        ImageOptions.Image = value
      End Set
    End Property

    Public Property ImageAlignment As TileItemContentAlignment
      Get
        Return ImageOptions.ImageAlignment
      End Get
      Set(value As TileItemContentAlignment)
        ImageOptions.ImageAlignment = value
      End Set
    End Property
  End Class

  Public Class TileItem
    Private _size As TileItemSize
    Private _name As String = ""
    Friend Group As TileGroup

    Public Sub New()
      AddHandler Elements.Changed, Sub() OnChanged()
      AddHandler AppearanceItem.Normal.Changed, Sub() OnChanged()
      AddHandler AppearanceItem.Selected.Changed, Sub() OnChanged()
    End Sub

    Public ReadOnly Property AppearanceItem As New TileItemAppearances()
    Public ReadOnly Property Elements As New NotifyingCollection(Of TileItemElement)()
    Public Property Id As Integer

    Public Property Name As String
      Get
        Return _name
      End Get
      Set(value As String)
        _name = If(value, "") : OnChanged()
      End Set
    End Property

    Public Property ItemSize As TileItemSize
      Get
        Return _size
      End Get
      Set(value As TileItemSize)
        _size = value : OnChanged()
      End Set
    End Property

    Friend Sub OnChanged()
      Group?.Owner?.RefreshTiles()
    End Sub
  End Class

  Public Class TileGroup
    Friend Owner As TileControl

    Public Sub New()
      AddHandler Items.Changed, Sub()
                     For Each i As TileItem In Items : i.Group = Me : Next
                     Owner?.RefreshTiles()
                   End Sub
    End Sub

    Public ReadOnly Property Items As New NotifyingCollection(Of TileItem)()
    Public Property Name As String = ""
    Public Property Text As String = ""
  End Class

  Public Class TileItemEventArgs
    Inherits EventArgs
    Public Sub New(item As TileItem)
      Me.Item = item
    End Sub
    Public ReadOnly Property Item As TileItem
  End Class

  Public Delegate Sub TileItemClickEventHandler(sender As Object, e As TileItemEventArgs)

  ''' <summary>Shows one tile per item of its groups, in order, and re-renders as they change.</summary>
  Public Class TileControl
    Inherits FlowLayoutPanel

    Private _selected As TileItem
    Private _indent As Integer = 10

    Public Event ItemClick As TileItemClickEventHandler

    Public Sub New()
      AutoScroll = True
      AddHandler Groups.Changed, Sub()
                     For Each g As TileGroup In Groups : g.Owner = Me : Next
                     RefreshTiles()
                   End Sub
      AddHandler AppearanceItem.Normal.Changed, Sub() RefreshTiles()
      AddHandler AppearanceItem.Selected.Changed, Sub() RefreshTiles()
    End Sub

    Public ReadOnly Property Groups As New NotifyingCollection(Of TileGroup)()
    Public ReadOnly Property AppearanceItem As New TileItemAppearances()
    ''' <summary>
    ''' This stub stores AllowDrag but never reads it, so tiles cannot be dragged to a new place,
    ''' unlike DevExpress, where a true value lets the user reorder tiles by dragging.
    ''' </summary>
    Public Property AllowDrag As Boolean = True
    Public Property AllowSelectedItem As Boolean
    Public Property MaxId As Integer

    Public Property IndentBetweenItems As Integer
      Get
        Return _indent
      End Get
      Set(value As Integer)
        _indent = value : RefreshTiles()
      End Set
    End Property

    ''' <summary>The selected tile's item; Nothing clears the selection.</summary>
    Public Property SelectedItem As TileItem
      Get
        Return _selected
      End Get
      Set(value As TileItem)
        _selected = value
        For Each c As Control In Controls
          c.Invalidate()
        Next
      End Set
    End Property

    Friend Sub RefreshTiles()
      Dim items As List(Of TileItem) = Groups.SelectMany(Function(g) g.Items).ToList()
      If _selected IsNot Nothing AndAlso Not items.Contains(_selected) Then _selected = Nothing
      Dim same As Boolean = Controls.Count = items.Count AndAlso items.Where(Function(it, i) Controls(i).Tag IsNot it).Count() = 0
      SuspendLayout()
      If Not same Then
        Do While Controls.Count > 0
          Controls(0).Dispose()
        Loop
        For Each it As TileItem In items
          Controls.Add(New TileButton(Me, it))
        Next
      End If
      For Each b As TileButton In Controls
        b.UpdateFromItem(_indent)
      Next
      ResumeLayout()
    End Sub

    Friend Sub OnTileClick(item As TileItem)
      If AllowSelectedItem Then SelectedItem = item
      RaiseEvent ItemClick(Me, New TileItemEventArgs(item))
    End Sub
  End Class

  Friend Class TileButton
    Inherits Button

    Private ReadOnly _owner As TileControl
    Private ReadOnly _item As TileItem

    Public Sub New(owner As TileControl, item As TileItem)
      _owner = owner
      _item = item
      Tag = item
      SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Friend Sub UpdateFromItem(indent As Integer)
      Name = _item.Name
      Text = String.Join(" ", _item.Elements.Select(Function(el) el.Text).Where(Function(t) Not String.IsNullOrEmpty(t)))
      Margin = New Padding(Math.Max(0, indent \ 2))
      Select Case _item.ItemSize
        Case TileItemSize.Small : Size = New Size(56, 56)
        Case TileItemSize.Wide : Size = New Size(250, 120)
        Case TileItemSize.Large : Size = New Size(250, 250)
        Case Else : Size = New Size(120, 120)
      End Select
      Invalidate()
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
      MyBase.OnClick(e)
      _owner.OnTileClick(_item)
    End Sub

    ''' <summary>
    ''' This stub takes one whole appearance, choosing the second only when the first has no
    ''' BackColor and the second has one. DevExpress instead merges item and control appearances
    ''' property by property, so a ForeColor or Font set only on the control can still apply here
    ''' when the item has its own BackColor.
    ''' </summary>
    Private Shared Function Pick(first As AppearanceObject, second As AppearanceObject) As AppearanceObject
      Return If(first.BackColor.IsEmpty AndAlso Not second.BackColor.IsEmpty, second, first)
    End Function

    Private Shared Function ToAlignment(a As TileItemContentAlignment, fallback As ContentAlignment) As ContentAlignment
      If a = TileItemContentAlignment.Default Then Return fallback
      Return CType([Enum].Parse(GetType(ContentAlignment), a.ToString()), ContentAlignment)
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      Dim g As Graphics = e.Graphics
      Dim selected As Boolean = _owner.SelectedItem Is _item
      Dim normal As AppearanceObject = Pick(_item.AppearanceItem.Normal, _owner.AppearanceItem.Normal)
      Dim look As AppearanceObject = normal
      If selected Then look = Pick(Pick(_item.AppearanceItem.Selected, _owner.AppearanceItem.Selected), normal)
      g.Clear(If(Parent IsNot Nothing, Parent.BackColor, SystemColors.Control))
      look.FillBackground(g, ClientRectangle, Color.FromArgb(0, 114, 198))
      If selected Then
        Using p As New Pen(Color.DarkOrange, 4)
          g.DrawRectangle(p, 2, 2, Width - 5, Height - 5)
        End Using
      End If
      ' This stub takes the font only from the Normal appearances, even for the selected tile, so
      ' a Font set on a Selected appearance is ignored, unlike DevExpress, which uses the selected
      ' appearance's font for the selected tile.
      Dim font As Font = If(_item.AppearanceItem.Normal.Font, If(_owner.AppearanceItem.Normal.Font, Me.Font))
      Dim fore As Color = If(look.ForeColor.IsEmpty, If(normal.ForeColor.IsEmpty, Color.White, normal.ForeColor), look.ForeColor)
      Dim inner As Rectangle = Rectangle.Inflate(ClientRectangle, -8, -8)
      For Each el As TileItemElement In _item.Elements
        If el.Image IsNot Nothing Then
          Dim scale As Double = Math.Min(1.0, Math.Min(inner.Width / el.Image.Width, inner.Height / el.Image.Height))
          Dim sz As New Size(CInt(el.Image.Width * scale), CInt(el.Image.Height * scale))
          Dim al As Integer = CInt(ToAlignment(el.ImageAlignment, ContentAlignment.MiddleCenter))
          Dim col As Integer = If((al And &H444) <> 0, 2, If((al And &H222) <> 0, 1, 0))
          Dim row As Integer = If(al >= &H100, 2, If(al >= &H10, 1, 0))
          g.DrawImage(el.Image, New Rectangle(inner.X + (inner.Width - sz.Width) * col \ 2,
                            inner.Y + (inner.Height - sz.Height) * row \ 2, sz.Width, sz.Height))
        End If
        If Not String.IsNullOrEmpty(el.Text) Then
          Dim al As Integer = CInt(ToAlignment(el.TextAlignment, ContentAlignment.TopLeft))
          Dim flags As TextFormatFlags = TextFormatFlags.WordBreak Or
            If((al And &H444) <> 0, TextFormatFlags.Right, If((al And &H222) <> 0, TextFormatFlags.HorizontalCenter, TextFormatFlags.Left)) Or
            If(al >= &H100, TextFormatFlags.Bottom, If(al >= &H10, TextFormatFlags.VerticalCenter, TextFormatFlags.Top))
          TextRenderer.DrawText(g, el.Text, font, inner, fore, flags)
        End If
      Next
    End Sub
  End Class

End Namespace
