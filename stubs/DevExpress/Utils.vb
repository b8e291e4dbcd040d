' Stand-in for DevExpress, written for this project: appearance, tooltip, SVG and skin helpers
' shared by the other stand-in files. Only what the station's forms use is here.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports System.IO

Namespace DevExpress.Utils

  Public Enum HorzAlignment : [Default] : Near : Center : Far : End Enum

  Public Enum VertAlignment : [Default] : Top : Center : Bottom : End Enum

  Public Enum WordWrap : [Default] : Wrap : NoWrap : End Enum

  Public Enum FormatType : None : Numeric : DateTime : Custom : End Enum

  Public Enum DefaultBoolean : [True] : [False] : [Default] : End Enum

  ''' <summary>A collection that tells its owner when it changes, with AddRange.</summary>
  Public Class NotifyingCollection(Of T)
    Inherits Collection(Of T)

    Friend Event Changed As EventHandler

    Public Sub AddRange(items As IEnumerable(Of T))
      For Each item As T In items
        Add(item)
      Next
    End Sub

    Protected Overrides Sub InsertItem(index As Integer, item As T)
      MyBase.InsertItem(index, item)
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub SetItem(index As Integer, item As T)
      MyBase.SetItem(index, item)
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub RemoveItem(index As Integer)
      MyBase.RemoveItem(index)
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub ClearItems()
      MyBase.ClearItems()
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
  End Class

  ''' <summary>
  ''' This stub stores these Use flags but nothing reads them, and setting a colour or font does not
  ''' turn the matching flag on. DevExpress sets the matching Use flag when a property is assigned
  ''' and honours the flags when it combines appearances.
  ''' </summary>
  Public Class AppearanceOptions
    Public Property UseFont As Boolean
    Public Property UseForeColor As Boolean
    Public Property UseBackColor As Boolean
    Public Property UseBorderColor As Boolean
    Public Property UseTextOptions As Boolean
  End Class

  Public Class TextOptions
    Private ReadOnly _owner As AppearanceObject
    Private _h As HorzAlignment
    Private _v As VertAlignment
    Private _wrap As WordWrap

    Friend Sub New(owner As AppearanceObject)
      _owner = owner
    End Sub

    Public Property HAlignment As HorzAlignment
      Get
        Return _h
      End Get
      Set(value As HorzAlignment)
        _h = value : _owner.OnChanged()
      End Set
    End Property

    Public Property VAlignment As VertAlignment
      Get
        Return _v
      End Get
      Set(value As VertAlignment)
        _v = value : _owner.OnChanged()
      End Set
    End Property

    Public Property WordWrap As WordWrap
      Get
        Return _wrap
      End Get
      Set(value As WordWrap)
        _wrap = value : _owner.OnChanged()
      End Set
    End Property

    ''' <summary>The alignment as a Windows Forms ContentAlignment (near/top when not set).</summary>
    Friend Function ToContentAlignment() As ContentAlignment
      Dim col As Integer = If(_h = HorzAlignment.Center, 1, If(_h = HorzAlignment.Far, 2, 0))
      Dim row As Integer = If(_v = VertAlignment.Center, 1, If(_v = VertAlignment.Bottom, 2, 0))
      Return CType(1 << (row * 4 + col), ContentAlignment)
    End Function
  End Class

  ''' <summary>Colours, font and text options of one visual element; owners repaint on Changed.</summary>
  Public Class AppearanceObject
    Private _font As Font
    Private _fore, _back, _back2, _border As Color
    Private _gradient As LinearGradientMode

    Friend Event Changed As EventHandler

    Public Sub New()
      Options = New AppearanceOptions()
      TextOptions = New TextOptions(Me)
    End Sub

    Public ReadOnly Property Options As AppearanceOptions
    Public ReadOnly Property TextOptions As TextOptions

    Public Property Font As Font
      Get
        Return _font
      End Get
      Set(value As Font)
        _font = value : OnChanged()
      End Set
    End Property

    Public Property ForeColor As Color
      Get
        Return _fore
      End Get
      Set(value As Color)
        _fore = value : OnChanged()
      End Set
    End Property

    Public Property BackColor As Color
      Get
        Return _back
      End Get
      Set(value As Color)
        _back = value : OnChanged()
      End Set
    End Property

    Public Property BackColor2 As Color
      Get
        Return _back2
      End Get
      Set(value As Color)
        _back2 = value : OnChanged()
      End Set
    End Property

    Public Property BorderColor As Color
      Get
        Return _border
      End Get
      Set(value As Color)
        _border = value : OnChanged()
      End Set
    End Property

    Public Property GradientMode As LinearGradientMode
      Get
        Return _gradient
      End Get
      Set(value As LinearGradientMode)
        _gradient = value : OnChanged()
      End Set
    End Property

    Friend Sub OnChanged()
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Fills a rectangle with BackColor, or the BackColor to BackColor2 gradient.</summary>
    Friend Sub FillBackground(g As Graphics, r As Rectangle, fallback As Color)
      If r.Width <= 0 OrElse r.Height <= 0 Then Return
      Dim c1 As Color = If(_back.IsEmpty, fallback, _back)
      If _back2.IsEmpty Then
        Using b As New SolidBrush(c1)
          g.FillRectangle(b, r)
        End Using
      Else
        Using b As New LinearGradientBrush(r, c1, _back2, _gradient)
          g.FillRectangle(b, r)
        End Using
      End If
    End Sub
  End Class

  Public Class FormatInfo
    Public Property FormatString As String = ""
    Public Property FormatType As FormatType

    Friend Function Format(value As Object) As String
      If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
      If FormatType <> FormatType.None AndAlso Not String.IsNullOrEmpty(FormatString) AndAlso TypeOf value Is IFormattable Then
        Try
          Return DirectCast(value, IFormattable).ToString(FormatString, CultureInfo.CurrentCulture)
        Catch ex As FormatException
        End Try
      End If
      Return Convert.ToString(value, CultureInfo.CurrentCulture)
    End Function
  End Class

  Public Class ToolTipItem
    Public Property Text As String = ""
  End Class

  Public Class ToolTipTitleItem
    Inherits ToolTipItem
  End Class

  Public Class ToolTipItemCollection
    Inherits NotifyingCollection(Of ToolTipItem)

    Public Overloads Function Add(text As String) As ToolTipItem
      Dim item As New ToolTipItem With {.Text = text}
      Add(item)
      Return item
    End Function
  End Class

  ''' <summary>A tooltip of several lines: each item is one line.</summary>
  Public Class SuperToolTip
    Public ReadOnly Property Items As New ToolTipItemCollection()

    Friend Function ToText() As String
      Return String.Join(Environment.NewLine, Items.Select(Function(i) i.Text))
    End Function
  End Class

End Namespace

Namespace DevExpress.Utils.Svg

  ''' <summary>Holds the bytes of an SVG picture. Not drawn by the stand-in controls.</summary>
  <Serializable, TypeConverter(GetType(SvgImageConverter))>
  Public Class SvgImage
    Private ReadOnly _data As Byte()

    Public Sub New(data As Byte())
      _data = If(data, New Byte() {})
    End Sub

    Public Shared Function FromStream(stream As Stream) As SvgImage
      Using ms As New MemoryStream()
        stream.CopyTo(ms)
        Return New SvgImage(ms.ToArray())
      End Using
    End Function
  End Class

  ''' <summary>Lets a .resx entry hold an SvgImage as raw bytes or as SVG text.</summary>
  Public Class SvgImageConverter
    Inherits TypeConverter

    Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
      Return sourceType Is GetType(Byte()) OrElse sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
      If TypeOf value Is Byte() Then Return New SvgImage(DirectCast(value, Byte()))
      If TypeOf value Is String Then Return New SvgImage(System.Text.Encoding.UTF8.GetBytes(DirectCast(value, String)))
      Return MyBase.ConvertFrom(context, culture, value)
    End Function
  End Class

End Namespace

Namespace DevExpress.Data

  Public Enum UnboundColumnType : Bound : [Integer] : [Decimal] : [DateTime] : [String] : [Boolean] : [Object] : End Enum

  Public Enum ColumnSortOrder : None : Ascending : Descending : End Enum

End Namespace

Namespace DevExpress.LookAndFeel

  Public Class UserLookAndFeel
    Public Property SkinName As String = ""
    Public Property UseDefaultLookAndFeel As Boolean = True
  End Class

  ''' <summary>Holds the skin name the whole program asked for; the stand-in draws no skins.</summary>
  Public Class DefaultLookAndFeel
    Inherits Component

    Public Sub New()
    End Sub

    Public Sub New(container As IContainer)
      container?.Add(Me)
    End Sub

    Public ReadOnly Property LookAndFeel As New UserLookAndFeel()
  End Class

End Namespace

Namespace DevExpress.Skins

  ''' <summary>Keeps the assemblies registered as skin sources; the stand-in draws no skins.</summary>
  Public Class SkinManager
    Private ReadOnly _assemblies As New List(Of Reflection.Assembly)

    Public Shared ReadOnly Property [Default] As New SkinManager()

    ''' <summary>
    ''' This stub only records the assembly in a list that nothing reads, so no skin from it is ever
    ''' loaded or drawn.
    ''' </summary>
    Public Sub RegisterAssembly(assembly As Reflection.Assembly)
      SyncLock _assemblies
        If assembly IsNot Nothing AndAlso Not _assemblies.Contains(assembly) Then _assemblies.Add(assembly)
      End SyncLock
    End Sub
  End Class

End Namespace
