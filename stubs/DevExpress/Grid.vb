' Stand-in for DevExpress, written for this project: the data grid. GridControl hosts a Windows
' Forms DataGridView (its only child control) in which the main GridView shows the rows of
' DataSource; a row handle is the row's index in DataSource, and grid row i shows data row i.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

  ''' <summary>
  ''' Only Expression and the two equality tests exist here, whereas DevExpress's
  ''' FormatConditionEnum also covers comparisons such as Greater, Less and Between.
  ''' </summary>
  Public Enum FormatConditionEnum : None : Equal : NotEqual : Expression : End Enum

  Public Class StyleFormatCondition
    Public ReadOnly Property Appearance As New AppearanceObject()
    Public Property ApplyToRow As Boolean
    Public Property Column As GridColumn
    Public Property Condition As FormatConditionEnum
    Public Property Expression As String = ""
    Public Property Value1 As Object
  End Class

  Public Class GridFormatRule
    Public Property ApplyToRow As Boolean
    Public Property Column As GridColumn
    Public Property Name As String = ""
    Public Property Rule As FormatConditionRuleBase
  End Class

  Public Class GridControl
    Inherits Control
    Implements ISupportInitialize

    Private _dataSource As Object
    Private _mainView As BaseView
    Friend ReadOnly Grid As DataGridView

    Public Sub New()
      Grid = New DataGridView With {
        .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
        .AllowUserToResizeRows = False, .ReadOnly = True, .RowHeadersVisible = False, .MultiSelect = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoGenerateColumns = False,
        .BackgroundColor = SystemColors.Window}
      Controls.Add(Grid)
      AddHandler Grid.CellDoubleClick, Sub(s, e) TryCast(_mainView, GridView)?.OnRowDoubleClick(e.RowIndex)
      AddHandler Grid.CurrentCellChanged, Sub(s, e) TryCast(_mainView, GridView)?.OnGridCurrentRowChanged()
    End Sub

    Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel()
    Public ReadOnly Property ViewCollection As New NotifyingCollection(Of BaseView)()
    Public Property MenuManager As Object

    Public Property MainView As BaseView
      Get
        Return _mainView
      End Get
      Set(value As BaseView)
        _mainView = value
        If value IsNot Nothing AndAlso value.GridControl IsNot Me Then value.GridControl = Me
        value?.RefreshData()
      End Set
    End Property

    ''' <summary>The rows: an IList (or IListSource / IEnumerable) of objects; Nothing empties the grid.</summary>
    Public Property DataSource As Object
      Get
        Return _dataSource
      End Get
      Set(value As Object)
        _dataSource = value
        _mainView?.RefreshData()
      End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      _mainView?.RefreshData()
    End Sub
  End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

  Public MustInherit Class BaseView
    Inherits Component
    Implements ISupportInitialize

    Private _grid As GridControl

    Public Property Name As String = ""

    Public Property GridControl As GridControl
      Get
        Return _grid
      End Get
      Set(value As GridControl)
        _grid = value
        If value IsNot Nothing AndAlso value.MainView Is Nothing Then value.MainView = Me
      End Set
    End Property

    ''' <summary>Re-reads the rows of the grid's DataSource and repaints.</summary>
    Public MustOverride Sub RefreshData()

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      RefreshData()
    End Sub
  End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

  Public Class GridColumn
    Public ReadOnly Property AppearanceCell As New AppearanceObject()
    Public ReadOnly Property AppearanceHeader As New AppearanceObject()
    Public ReadOnly Property DisplayFormat As New FormatInfo()
    Public Property Caption As String = ""
    Public Property FieldName As String = ""
    Public Property Name As String = ""
    Public Property UnboundType As Data.UnboundColumnType
    Public Property Visible As Boolean
    Public Property VisibleIndex As Integer = -1
    Public Property Width As Integer = 75
  End Class

  Public Class GridColumnSortInfo
    Public Sub New(column As GridColumn, sortOrder As Data.ColumnSortOrder)
      Me.Column = column
      Me.SortOrder = sortOrder
    End Sub
    Public ReadOnly Property Column As GridColumn
    Public ReadOnly Property SortOrder As Data.ColumnSortOrder
  End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

  Public Enum DrawFocusRectStyle : None : CellFocus : RowFocus : End Enum

  Public Class GridViewAppearances
    Public ReadOnly Property HeaderPanel As New AppearanceObject()
    Public ReadOnly Property Row As New AppearanceObject()
    Public ReadOnly Property GroupRow As New AppearanceObject()
  End Class

  Public Class GridOptionsBehavior
    ''' <summary>
    ''' Editable is kept but ignored, because the hosted DataGridView is always read-only; in
    ''' DevExpress, True lets cells be edited in place.
    ''' </summary>
    Public Property Editable As Boolean = True
  End Class

  Public Class GridOptionsSelection
    Public Property EnableAppearanceFocusedCell As Boolean = True
    Public Property EnableAppearanceFocusedRow As Boolean = True
  End Class

  Public Class GridOptionsView
    ''' <summary>
    ''' ShowGroupPanel is kept but no group panel is ever drawn, while DevExpress shows one above
    ''' the column headers by default.
    ''' </summary>
    Public Property ShowGroupPanel As Boolean = True
  End Class

  ''' <summary>
  ''' Shows the visible columns (by VisibleIndex) of the DataSource rows, each cell being the row's
  ''' property named by the column's FieldName; format rules colour matching rows. SortInfo is kept
  ''' but not applied: rows show in DataSource order.
  ''' </summary>
  Public Class GridView
    Inherits BaseView

    Private _focused As Integer = Integer.MinValue
    Private _syncing As Boolean

    Public Event DoubleClick As EventHandler

    Public ReadOnly Property Appearance As New GridViewAppearances()
    Public ReadOnly Property Columns As New NotifyingCollection(Of GridColumn)()
    Public ReadOnly Property FormatConditions As New NotifyingCollection(Of StyleFormatCondition)()
    Public ReadOnly Property FormatRules As New NotifyingCollection(Of GridFormatRule)()
    Public ReadOnly Property SortInfo As New NotifyingCollection(Of GridColumnSortInfo)()
    Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior()
    Public ReadOnly Property OptionsSelection As New GridOptionsSelection()
    Public ReadOnly Property OptionsView As New GridOptionsView()
    Public Property FocusRectStyle As DrawFocusRectStyle
    Public Property RowHeight As Integer = -1

    ''' <summary>The focused row's handle (its DataSource index), Integer.MinValue when none.</summary>
    Public Property FocusedRowHandle As Integer
      Get
        Return _focused
      End Get
      Set(value As Integer)
        Dim n As Integer = ReadRows().Count
        _focused = If(value < 0 OrElse n = 0, Integer.MinValue, Math.Min(value, n - 1))
        SelectGridRow()
      End Set
    End Property

    Public Function GetRow(rowHandle As Integer) As Object
      Dim rows As IList = ReadRows()
      Return If(rowHandle >= 0 AndAlso rowHandle < rows.Count, rows(rowHandle), Nothing)
    End Function

    Public Function GetFocusedRow() As Object
      Return GetRow(_focused)
    End Function

    ''' <summary>
    ''' At most one handle, the focused row's, is returned, since the stub has no multi-row
    ''' selection as DevExpress has with multi-select turned on.
    ''' </summary>
    Public Function GetSelectedRows() As Integer()
      Return If(_focused >= 0 AndAlso _focused < ReadRows().Count, New Integer() {_focused}, New Integer() {})
    End Function

    Public Function LocateByValue(fieldName As String, value As Object) As Integer
      Return Locate(0, fieldName, value)
    End Function

    Public Function LocateByValue(startRowHandle As Integer, column As GridColumn, value As Object) As Integer
      If column Is Nothing Then Return Integer.MinValue
      Return Locate(startRowHandle, column.FieldName, value)
    End Function

    Private Function Locate(start As Integer, fieldName As String, value As Object) As Integer
      Dim rows As IList = ReadRows()
      For i As Integer = Math.Max(0, start) To rows.Count - 1
        Dim v As Object = Nothing
        If TryReadField(rows(i), fieldName, v) AndAlso ValuesEqual(v, value) Then Return i
      Next
      Return Integer.MinValue
    End Function

    ''' <summary>Widens each shown column to its widest header or cell text.</summary>
    Public Sub BestFitColumns()
      Dim dgv As DataGridView = GridControl?.Grid
      If dgv Is Nothing Then Return
      For Each dc As DataGridViewColumn In dgv.Columns
        Dim w As Integer = TextRenderer.MeasureText(dc.HeaderText, If(dgv.ColumnHeadersDefaultCellStyle.Font, dgv.Font)).Width
        For Each r As DataGridViewRow In dgv.Rows
          w = Math.Max(w, TextRenderer.MeasureText(CStr(r.Cells(dc.Index).Value), If(dgv.DefaultCellStyle.Font, dgv.Font)).Width)
        Next
        dc.Width = w + 12
      Next
    End Sub

    Public Overrides Sub RefreshData()
      Dim dgv As DataGridView = GridControl?.Grid
      If dgv Is Nothing Then Return
      Dim rows As IList = ReadRows()
      Dim cols As List(Of GridColumn) = Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
      _syncing = True
      Try
        ApplyStyles(dgv)
        dgv.Rows.Clear()
        Dim same As Boolean = dgv.Columns.Count = cols.Count AndAlso cols.Where(Function(c, i) dgv.Columns(i).Tag IsNot c).Count() = 0
        If Not same Then
          dgv.Columns.Clear()
          For Each c As GridColumn In cols
            Dim dc As New DataGridViewTextBoxColumn With {.Tag = c, .HeaderText = c.Caption, .Name = c.Name,
              .SortMode = DataGridViewColumnSortMode.NotSortable, .Width = Math.Max(20, c.Width)}
            dc.DefaultCellStyle.Alignment = ToCellAlignment(c.AppearanceCell.TextOptions.HAlignment)
            dc.HeaderCell.Style.Alignment = ToCellAlignment(c.AppearanceHeader.TextOptions.HAlignment)
            dgv.Columns.Add(dc)
          Next
        End If
        If cols.Count > 0 Then
          For Each row As Object In rows
            Dim values As Object() = cols.Select(Function(c)
                                Dim v As Object = Nothing
                                TryReadField(row, c.FieldName, v)
                                Return CObj(c.DisplayFormat.Format(v))
                              End Function).ToArray()
            Dim r As DataGridViewRow = dgv.Rows(dgv.Rows.Add(values))
            ApplyFormatRules(row, r, cols)
          Next
        End If
      Finally
        _syncing = False
      End Try
      If rows.Count = 0 Then
        _focused = Integer.MinValue
      ElseIf _focused < 0 Then
        _focused = 0
      ElseIf _focused >= rows.Count Then
        _focused = rows.Count - 1
      End If
      SelectGridRow()
      dgv.Invalidate()
    End Sub

    Friend Sub OnRowDoubleClick(rowIndex As Integer)
      ' DoubleClick is raised only for data-row cells; a header double-click (row index -1) stops
      ' here, whereas DevExpress raises the event for a double-click anywhere in the view.
      If rowIndex < 0 Then Return
      FocusedRowHandle = rowIndex
      RaiseEvent DoubleClick(Me, EventArgs.Empty)
    End Sub

    Friend Sub OnGridCurrentRowChanged()
      Dim cell As DataGridViewCell = GridControl?.Grid.CurrentCell
      If Not _syncing AndAlso cell IsNot Nothing Then _focused = cell.RowIndex
    End Sub

    Private Function ReadRows() As IList
      Dim src As Object = GridControl?.DataSource
      If TypeOf src Is IListSource Then src = DirectCast(src, IListSource).GetList()
      If TypeOf src Is IList Then Return DirectCast(src, IList)
      If TypeOf src Is IEnumerable AndAlso Not TypeOf src Is String Then Return DirectCast(src, IEnumerable).Cast(Of Object)().ToList()
      Return New List(Of Object)()
    End Function

    Private Sub SelectGridRow()
      Dim dgv As DataGridView = GridControl?.Grid
      If dgv Is Nothing Then Return
      _syncing = True
      Try
        dgv.ClearSelection()
        If _focused >= 0 AndAlso _focused < dgv.Rows.Count AndAlso dgv.Columns.Count > 0 Then
          dgv.CurrentCell = dgv.Rows(_focused).Cells(0)
          dgv.Rows(_focused).Selected = True
        End If
      Catch ex As InvalidOperationException
      Finally
        _syncing = False
      End Try
    End Sub

    Private Sub ApplyStyles(dgv As DataGridView)
      If Appearance.Row.Font IsNot Nothing Then dgv.DefaultCellStyle.Font = Appearance.Row.Font
      If Appearance.HeaderPanel.Font IsNot Nothing Then dgv.ColumnHeadersDefaultCellStyle.Font = Appearance.HeaderPanel.Font
      dgv.ColumnHeadersHeight = TextRenderer.MeasureText("Ag", If(dgv.ColumnHeadersDefaultCellStyle.Font, dgv.Font)).Height + 10
      If RowHeight > 0 Then dgv.RowTemplate.Height = RowHeight
      If Not OptionsSelection.EnableAppearanceFocusedRow Then
        dgv.DefaultCellStyle.SelectionBackColor = dgv.DefaultCellStyle.BackColor
        dgv.DefaultCellStyle.SelectionForeColor = dgv.DefaultCellStyle.ForeColor
      End If
    End Sub

    Private Sub ApplyFormatRules(row As Object, r As DataGridViewRow, cols As List(Of GridColumn))
      Dim hits As New List(Of Tuple(Of AppearanceObject, GridColumn, Boolean))
      For Each c As StyleFormatCondition In FormatConditions
        If If(c.Condition = FormatConditionEnum.Expression, Matches(c.Expression, row), RuleHit(c.Condition.ToString(), row, c.Column, c.Value1)) Then
          hits.Add(Tuple.Create(c.Appearance, c.Column, c.ApplyToRow))
        End If
      Next
      For Each f As GridFormatRule In FormatRules
        Dim ex As FormatConditionRuleExpression = TryCast(f.Rule, FormatConditionRuleExpression)
        Dim v As FormatConditionRuleValue = TryCast(f.Rule, FormatConditionRuleValue)
        If If(ex IsNot Nothing, Matches(ex.Expression, row), v IsNot Nothing AndAlso RuleHit(v.Condition.ToString(), row, f.Column, v.Value1)) Then
          hits.Add(Tuple.Create(f.Rule.Appearance, f.Column, f.ApplyToRow))
        End If
      Next
      For Each h In hits
        Dim style As DataGridViewCellStyle = If(h.Item3 OrElse Not cols.Contains(h.Item2), r.DefaultCellStyle, r.Cells(cols.IndexOf(h.Item2)).Style)
        If Not h.Item1.BackColor.IsEmpty Then style.BackColor = h.Item1.BackColor
        If Not h.Item1.ForeColor.IsEmpty Then style.ForeColor = h.Item1.ForeColor
        If Not OptionsSelection.EnableAppearanceFocusedRow Then
          style.SelectionBackColor = style.BackColor
          style.SelectionForeColor = style.ForeColor
        End If
      Next
    End Sub

    Private Shared Function RuleHit(condition As String, row As Object, column As GridColumn, value As Object) As Boolean
      ' Any condition other than Equal or NotEqual never matches here, where DevExpress would
      ' evaluate it.
      If column Is Nothing OrElse (condition <> "Equal" AndAlso condition <> "NotEqual") Then Return False
      Dim v As Object = Nothing
      TryReadField(row, column.FieldName, v)
      Return ValuesEqual(v, value) = (condition = "Equal")
    End Function

    ''' <summary>
    ''' Evaluates the simple rule expressions the forms use: terms joined by AND, each one
    ''' [Field], IsNullOrEmpty([Field]) or [Field] = [Field], optionally after Not. A [Name] is a
    ''' row property, else the field of the column of that Name.
    ''' </summary>
    Private Function Matches(expression As String, row As Object) As Boolean
      Dim field = Function(name As String) As Object
              Dim v As Object = Nothing
              If TryReadField(row, name, v) Then Return v
              Dim col As GridColumn = Columns.FirstOrDefault(Function(c) c.Name = name)
              If col IsNot Nothing Then TryReadField(row, col.FieldName, v)
              Return v
            End Function
      For Each term As String In Regex.Split(If(expression, ""), "\s+AND\s+", RegexOptions.IgnoreCase)
        Dim m As Match = Regex.Match(term.Trim(), "^(Not\s+)?(?:IsNullOrEmpty\(\[([^\]]+)\]\)|\[([^\]]+)\]\s*=\s*\[([^\]]+)\]|\[([^\]]+)\])$", RegexOptions.IgnoreCase)
        ' Any term outside this small grammar makes the whole rule fail to match, where DevExpress
        ' parses its full criteria language, including OR, comparisons and functions.
        If Not m.Success Then Return False
        Dim hit As Boolean
        If m.Groups(2).Success Then
          Dim v As Object = field(m.Groups(2).Value)
          hit = v Is Nothing OrElse TypeOf v Is DBNull OrElse Convert.ToString(v, CultureInfo.InvariantCulture) = ""
        ElseIf m.Groups(3).Success Then
          hit = ValuesEqual(field(m.Groups(3).Value), field(m.Groups(4).Value))
        Else
          Dim v As Object = field(m.Groups(5).Value)
          hit = TypeOf v Is Boolean AndAlso CBool(v)
        End If
        If hit = m.Groups(1).Success Then Return False
      Next
      Return True
    End Function

    Private Shared Function ToCellAlignment(h As HorzAlignment) As DataGridViewContentAlignment
      Return If(h = HorzAlignment.Center, DataGridViewContentAlignment.MiddleCenter,
         If(h = HorzAlignment.Far, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.MiddleLeft))
    End Function

    ''' <summary>Reads the row's public property (as TypeDescriptor sees it); False for an unknown name.</summary>
    Friend Shared Function TryReadField(row As Object, fieldName As String, ByRef value As Object) As Boolean
      value = Nothing
      If row Is Nothing OrElse String.IsNullOrEmpty(fieldName) Then Return False
      Dim p As PropertyDescriptor = TypeDescriptor.GetProperties(row).Find(fieldName, False)
      If p Is Nothing Then Return False
      Try
        value = p.GetValue(row)
      Catch ex As Exception
        value = Nothing
      End Try
      Return True
    End Function

    ''' <summary>Equal as objects, as numbers, after converting b to a's type, or as invariant text.</summary>
    Friend Shared Function ValuesEqual(a As Object, b As Object) As Boolean
      If a Is Nothing OrElse TypeOf a Is DBNull Then Return b Is Nothing OrElse TypeOf b Is DBNull
      If b Is Nothing OrElse TypeOf b Is DBNull Then Return False
      If a.Equals(b) Then Return True
      Dim numeric = Function(v As Object) Type.GetTypeCode(v.GetType()) >= TypeCode.SByte AndAlso Type.GetTypeCode(v.GetType()) <= TypeCode.Decimal
      If numeric(a) AndAlso numeric(b) Then Return Convert.ToDecimal(a) = Convert.ToDecimal(b)
      Try
        If TypeOf a Is IConvertible AndAlso a.Equals(Convert.ChangeType(b, a.GetType(), CultureInfo.InvariantCulture)) Then Return True
      Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
      End Try
      Return Convert.ToString(a, CultureInfo.InvariantCulture) = Convert.ToString(b, CultureInfo.InvariantCulture)
    End Function
  End Class

End Namespace
