' Stand-in for DevExpress, written for this project: the editor controls (forms, labels, buttons,
' pictures, group boxes, barcodes, progress panel, rich text, PDF viewer). Each is a thin subclass
' of the matching Windows Forms control, so that a real window shows and works.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors

  Public Enum LabelAutoSizeMode : [Default] : None : Horizontal : Vertical : End Enum

  Public Enum ImageLocation : [Default] : TopLeft : TopCenter : TopRight : MiddleLeft : MiddleCenter : MiddleRight : BottomLeft : BottomCenter : BottomRight : End Enum

  ''' <summary>
  ''' Only Equal and NotEqual exist here, whereas DevExpress's FormatCondition also offers
  ''' comparisons such as Greater, Less and Between.
  ''' </summary>
  Public Enum FormatCondition : None : Equal : NotEqual : End Enum

  Public Class FormIconOptions
    Private ReadOnly _form As Form
    Friend Sub New(form As Form)
      _form = form
    End Sub
    Public Property Icon As Icon
      Get
        Return _form.Icon
      End Get
      Set(value As Icon)
        _form.Icon = value
      End Set
    End Property
  End Class

  Public Class XtraForm
    Inherits Form

    Public Sub New()
      IconOptions = New FormIconOptions(Me)
      Appearance = New AppearanceObject()
      AddHandler Appearance.Changed, Sub() If Appearance.Font IsNot Nothing Then Font = Appearance.Font
    End Sub

    Public ReadOnly Property Appearance As AppearanceObject
    Public ReadOnly Property IconOptions As FormIconOptions
  End Class

  Public Class XtraUserControl
    Inherits UserControl
  End Class

  ''' <summary>A Label whose Appearance sets its font, colours and alignment.</summary>
  Public Class LabelControl
    Inherits Label

    Private _mode As LabelAutoSizeMode

    Public Sub New()
      Appearance = New AppearanceObject()
      AddHandler Appearance.Changed, AddressOf ApplyAppearance
    End Sub

    Public ReadOnly Property Appearance As AppearanceObject

    Public Property AutoSizeMode As LabelAutoSizeMode
      Get
        Return _mode
      End Get
      Set(value As LabelAutoSizeMode)
        _mode = value : FitText()
      End Set
    End Property

    Public Property StyleController As Object

    Private Sub ApplyAppearance(sender As Object, e As EventArgs)
      If Appearance.Font IsNot Nothing Then Font = Appearance.Font
      If Not Appearance.ForeColor.IsEmpty Then ForeColor = Appearance.ForeColor
      If Not Appearance.BackColor.IsEmpty Then BackColor = Appearance.BackColor
      If Appearance.Options.UseTextOptions OrElse Appearance.TextOptions.HAlignment <> HorzAlignment.Default OrElse
       Appearance.TextOptions.VAlignment <> VertAlignment.Default Then TextAlign = Appearance.TextOptions.ToContentAlignment()
      FitText()
    End Sub

    ''' <summary>
    ''' A free-standing, top-left aligned label in the default mode widens to show its whole text
    ''' on one line, and in the vertical mode grows down to show it wrapped; others keep their size.
    ''' </summary>
    Private Sub FitText()
      If _mode = LabelAutoSizeMode.None OrElse TextAlign <> ContentAlignment.TopLeft OrElse
       StyleController IsNot Nothing OrElse Dock <> DockStyle.None Then Return
      If _mode = LabelAutoSizeMode.Vertical Then
        Height = Math.Max(Height, GetPreferredSize(New Size(Width, 0)).Height)
      Else
        Dim pref As Size = GetPreferredSize(Size.Empty)
        Size = New Size(Math.Max(Width, pref.Width), Math.Max(Height, pref.Height))
      End If
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
      MyBase.OnTextChanged(e)
      FitText()
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
      MyBase.OnFontChanged(e)
      FitText()
    End Sub
  End Class

  Public Class SimpleButtonImageOptions
    Inherits CaptionImageOptions
    Private _location As ImageLocation

    Friend Sub New(changed As Action)
      MyBase.New(changed)
    End Sub

    ''' <summary>Kept, not drawn: the stand-in does not render SVG.</summary>
    Public Property SvgImage As Svg.SvgImage

    Public Property Location As ImageLocation
      Get
        Return _location
      End Get
      Set(value As ImageLocation)
        _location = value : _changed()
      End Set
    End Property
  End Class

  ''' <summary>A Button whose Appearance sets its font and colours and whose ImageOptions.Image shows on it.</summary>
  Public Class SimpleButton
    Inherits Button

    Public Sub New()
      Appearance = New AppearanceObject()
      ' AppearanceHovered and AppearancePressed are kept but never applied, unlike DevExpress,
      ' which restyles the button when the pointer hovers over it or presses it.
      AppearanceHovered = New AppearanceObject()
      AppearancePressed = New AppearanceObject()
      ImageOptions = New SimpleButtonImageOptions(AddressOf ApplyImage)
      AddHandler Appearance.Changed, AddressOf ApplyAppearance
    End Sub

    Public ReadOnly Property Appearance As AppearanceObject
    Public ReadOnly Property AppearanceHovered As AppearanceObject
    Public ReadOnly Property AppearancePressed As AppearanceObject
    Public ReadOnly Property ImageOptions As SimpleButtonImageOptions
    Public Property StyleController As Object

    Private Sub ApplyAppearance(sender As Object, e As EventArgs)
      If Appearance.Font IsNot Nothing Then Font = Appearance.Font
      If Not Appearance.ForeColor.IsEmpty Then ForeColor = Appearance.ForeColor
      If Not Appearance.BackColor.IsEmpty Then BackColor = Appearance.BackColor
    End Sub

    Private Sub ApplyImage()
      Image = ImageOptions.Image
      Dim loc As ImageLocation = If(ImageOptions.Location = ImageLocation.Default, ImageLocation.MiddleLeft, ImageOptions.Location)
      ImageAlign = CType([Enum].Parse(GetType(ContentAlignment), loc.ToString()), ContentAlignment)
      TextImageRelation = If(loc.ToString().EndsWith("Left"), TextImageRelation.ImageBeforeText,
                If(loc.ToString().EndsWith("Right"), TextImageRelation.TextBeforeImage, TextImageRelation.Overlay))
    End Sub
  End Class

  Public Class RepositoryItemPictureEdit
    Implements ISupportInitialize

    Private ReadOnly _owner As PictureBox
    Private _mode As Controls.PictureSizeMode

    Friend Sub New(owner As PictureBox)
      _owner = owner
    End Sub

    Public Property SizeMode As Controls.PictureSizeMode
      Get
        Return _mode
      End Get
      Set(value As Controls.PictureSizeMode)
        _mode = value
        _owner.SizeMode = If(value = Controls.PictureSizeMode.Stretch, PictureBoxSizeMode.StretchImage,
                 If(value = Controls.PictureSizeMode.Zoom, PictureBoxSizeMode.Zoom, PictureBoxSizeMode.Normal))
      End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

  Public Class PictureEdit
    Inherits PictureBox

    Public Sub New()
      Properties = New RepositoryItemPictureEdit(Me)
    End Sub

    Public ReadOnly Property Properties As RepositoryItemPictureEdit
    Public Property MenuManager As Object
  End Class

  Public Class CaptionImageOptions
    Protected ReadOnly _changed As Action
    Private _image As Image
    Friend Sub New(changed As Action)
      _changed = changed
    End Sub
    Public Property Image As Image
      Get
        Return _image
      End Get
      Set(value As Image)
        _image = value : _changed()
      End Set
    End Property
  End Class

  ''' <summary>A Panel with a caption bar (image and Text) above its children.</summary>
  Public Class GroupControl
    Inherits Panel
    Implements ISupportInitialize

    Private Const CaptionHeight As Integer = 21

    Public Sub New()
      CaptionImageOptions = New CaptionImageOptions(AddressOf Invalidate)
      Padding = New Padding(2, CaptionHeight, 2, 2)
      SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

    Public ReadOnly Property CaptionImageOptions As CaptionImageOptions

    Protected Overrides Sub OnTextChanged(e As EventArgs)
      MyBase.OnTextChanged(e)
      Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      Dim cap As New Rectangle(0, 0, Width, CaptionHeight)
      ' The caption bar is filled with one fixed colour, whereas DevExpress paints it from the
      ' current skin.
      Using b As New SolidBrush(Color.FromArgb(214, 223, 238))
        e.Graphics.FillRectangle(b, cap)
      End Using
      Dim x As Integer = 4
      If CaptionImageOptions.Image IsNot Nothing Then
        e.Graphics.DrawImage(CaptionImageOptions.Image, New Rectangle(x, 2, 16, 16))
        x += 20
      End If
      TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(x, 0, Width - x, CaptionHeight), ForeColor,
                 TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
      ControlPaint.DrawBorder(e.Graphics, ClientRectangle, Color.Gray, ButtonBorderStyle.Solid)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

  ''' <summary>Shows the barcode's Text in plain writing; the stand-in draws no bars.</summary>
  Public Class BarCodeControl
    Inherits Control

    Public Sub New()
      Appearance = New AppearanceObject()
      AddHandler Appearance.Changed, Sub() Invalidate()
      SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
      BackColor = Color.White
    End Sub

    Public ReadOnly Property Appearance As AppearanceObject
    Public Property HorizontalAlignment As HorzAlignment
    Public Property ShowText As Boolean = True
    Public Property AutoModule As Boolean
    Public Property Symbology As XtraPrinting.BarCode.BarCodeGeneratorBase
    Public Property StyleController As Object

    Protected Overrides Sub OnTextChanged(e As EventArgs)
      MyBase.OnTextChanged(e)
      Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      Dim r As Rectangle = Rectangle.Inflate(ClientRectangle, -Padding.Horizontal \ 2, -Padding.Vertical \ 2)
      ControlPaint.DrawBorder(e.Graphics, ClientRectangle, Color.Silver, ButtonBorderStyle.Dashed)
      Dim fore As Color = If(Appearance.ForeColor.IsEmpty, ForeColor, Appearance.ForeColor)
      Dim px As Single = Math.Max(8.0F, Math.Min(r.Height / 4.0F, r.Width * 1.6F / Math.Max(1, (If(Text, "").Length + 2))))
      Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak Or
        If(HorizontalAlignment = HorzAlignment.Far, TextFormatFlags.Right,
         If(HorizontalAlignment = HorzAlignment.Near, TextFormatFlags.Left, TextFormatFlags.HorizontalCenter))
      Using f As New Font(Font.FontFamily, px, FontStyle.Bold, GraphicsUnit.Pixel)
        TextRenderer.DrawText(e.Graphics, Text, f, r, fore, flags)
      End Using
    End Sub
  End Class

  Public MustInherit Class FormatConditionRuleBase
    Public ReadOnly Property Appearance As New AppearanceObject()
  End Class

  Public Class FormatConditionRuleExpression
    Inherits FormatConditionRuleBase
    Public Property Expression As String = ""
  End Class

  Public Class FormatConditionRuleValue
    Inherits FormatConditionRuleBase
    Public Property Condition As FormatCondition
    Public Property Value1 As Object
  End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

  ''' <summary>
  ''' Only Clip, Stretch and Zoom exist here; DevExpress also has Squeeze, StretchHorizontal and
  ''' StretchVertical.
  ''' </summary>
  Public Enum PictureSizeMode : Clip : Stretch : Zoom : End Enum

End Namespace

Namespace DevExpress.XtraPrinting.BarCode

  Public Enum Code128Charset : CharsetA : CharsetB : CharsetC : CharsetAuto : End Enum

  Public MustInherit Class BarCodeGeneratorBase
  End Class

  Public Class Code128Generator
    Inherits BarCodeGeneratorBase
    Public Property CharacterSet As Code128Charset = Code128Charset.CharsetAuto
  End Class

  Public Class DataMatrixGenerator
    Inherits BarCodeGeneratorBase
  End Class

End Namespace

Namespace DevExpress.XtraWaitForm

  ''' <summary>A panel that shows a wait caption and description.</summary>
  Public Class ProgressPanel
    Inherits Control

    Public Sub New()
      SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or
          ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
      Appearance = New AppearanceObject()
      AppearanceCaption = New AppearanceObject()
      AppearanceDescription = New AppearanceObject()
      AddHandler Appearance.Changed, AddressOf ApplyAppearance
      AddHandler AppearanceCaption.Changed, Sub() Invalidate()
      AddHandler AppearanceDescription.Changed, Sub() Invalidate()
    End Sub

    Public ReadOnly Property Appearance As AppearanceObject
    Public ReadOnly Property AppearanceCaption As AppearanceObject
    Public ReadOnly Property AppearanceDescription As AppearanceObject

    Private Sub ApplyAppearance(sender As Object, e As EventArgs)
      If Appearance.Font IsNot Nothing Then Font = Appearance.Font
      If Not Appearance.BackColor.IsEmpty Then BackColor = Appearance.BackColor
      Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      Dim h As Integer = Height \ 2
      Using pen As New Pen(Color.SteelBlue, 3)
        ' The arc is drawn once and stays still, whereas the DevExpress panel animates its wait
        ' indicator.
        e.Graphics.DrawArc(pen, 8, (Height - 32) \ 2, 32, 32, 30, 300)
      End Using
      ' The caption and description are fixed strings here; DevExpress takes them from the panel's
      ' Caption and Description properties, which this stub does not have.
      TextRenderer.DrawText(e.Graphics, "Please Wait", If(AppearanceCaption.Font, Font), New Rectangle(48, 0, Width - 48, h),
                 ForeColor, TextFormatFlags.Left Or TextFormatFlags.Bottom)
      TextRenderer.DrawText(e.Graphics, "Loading ...", If(AppearanceDescription.Font, Font), New Rectangle(48, h, Width - 48, Height - h),
                 ForeColor, TextFormatFlags.Left Or TextFormatFlags.Top)
    End Sub
  End Class

End Namespace

Namespace DevExpress.XtraRichEdit

  Public Enum RichEditViewType : PrintLayout : Draft : Simple : End Enum

  Public Enum DocumentLayoutUnit : Document : Twip : Pixel : End Enum

  Public Class RichEditAppearance
    Public ReadOnly Property Text As New AppearanceObject()
  End Class

  Public Class RichEditControl
    Inherits RichTextBox

    Public Sub New()
      Appearance = New RichEditAppearance()
      AddHandler Appearance.Text.Changed, Sub() If Appearance.Text.Font IsNot Nothing Then Font = Appearance.Text.Font
    End Sub

    Public ReadOnly Property Appearance As RichEditAppearance
    Public Property AcceptsEscape As Boolean = True
    Public Property AcceptsReturn As Boolean = True
    ''' <summary>
    ''' ActiveViewType and LayoutUnit are stored but change nothing, because a RichTextBox has none
    ''' of the print-layout or draft views of the DevExpress editor.
    ''' </summary>
    Public Property ActiveViewType As RichEditViewType
    Public Property LayoutUnit As DocumentLayoutUnit
    Public Property MenuManager As Object
  End Class

End Namespace

Namespace DevExpress.XtraPdfViewer

  ''' <summary>
  ''' Stands in for the PDF viewer: LoadDocument shows the loaded file's name (and sets Text to its
  ''' full path), CloseDocument empties it. The pages themselves are not drawn.
  ''' </summary>
  Public Class PdfViewer
    Inherits Control

    Public Sub New()
      SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
      BackColor = Color.Gray
    End Sub

    Public Property MenuManager As Object

    Public Sub LoadDocument(path As String)
      If Not File.Exists(path) Then Throw New FileNotFoundException("PDF file not found", path)
      Text = IO.Path.GetFullPath(path)
      Invalidate()
    End Sub

    Public Sub CloseDocument()
      Text = ""
      Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      If String.IsNullOrEmpty(Text) Then Return
      Dim page As New Rectangle(Width \ 2 - 210, 20, 420, Math.Max(100, Height - 40))
      e.Graphics.FillRectangle(Brushes.White, page)
      TextRenderer.DrawText(e.Graphics, IO.Path.GetFileName(Text) & Environment.NewLine & Text, Font, Rectangle.Inflate(page, -10, -10),
                 Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.Top Or TextFormatFlags.WordBreak)
    End Sub
  End Class

End Namespace
