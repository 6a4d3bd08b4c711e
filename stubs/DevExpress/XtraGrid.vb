' Stand-in for the DevExpress WinForms controls: the grid, as a panel hosting a DataGridView that
' its GridView fills from the DataSource, written from the program's callers.
Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace XtraGrid

    ''' <summary>
    ''' Shows the rows of <see cref="DataSource"/> (a list of objects) in a DataGridView laid out
    ''' by <see cref="MainView"/>. A double-click on a row raises the view's DoubleClick.
    ''' </summary>
    Public Class GridControl
        Inherits Panel
        Implements ISupportInitialize

        Private mDataSource As Object
        Private mMainView As BaseView

        Public Sub New()
            Me.Grid = New DataGridView With {
                .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                .AllowUserToResizeRows = False, .RowHeadersVisible = False, .MultiSelect = False,
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .BackgroundColor = SystemColors.Window,
                .EnableHeadersVisualStyles = False}
            AddHandler Me.Grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 AndAlso Me.mMainView IsNot Nothing Then Me.mMainView.OnDoubleClick()
            Me.Controls.Add(Me.Grid)
        End Sub

        ''' <summary>The grid that shows the rows; its row index is the view's row handle.</summary>
        Friend ReadOnly Property Grid As DataGridView

        ''' <summary>The view that lays out and fills the grid.</summary>
        Public Property MainView As BaseView
            Get
                Return Me.mMainView
            End Get
            Set(value As BaseView)
                Me.mMainView = value
                If value IsNot Nothing Then value.GridControl = Me
            End Set
        End Property

        ''' <summary>Stored only.</summary>
        Public ReadOnly Property ViewCollection As New List(Of BaseView)()

        ''' <summary>The rows shown (an IEnumerable, e.g. a List(Of T)); setting it refills the grid.</summary>
        Public Property DataSource As Object
            Get
                Return Me.mDataSource
            End Get
            Set(value As Object)
                Me.mDataSource = value
                If Me.mMainView IsNot Nothing Then Me.mMainView.Populate(True)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A format rule: with <see cref="ApplyToRow"/>, a row whose <see cref="Column"/> value meets
    ''' <see cref="Rule"/> gets the rule's Appearance.BackColor.
    ''' </summary>
    Public Class GridFormatRule
        Public Property ApplyToRow As Boolean
        Public Property Column As GridColumn
        Public Property Name As String
        Public Property Rule As FormatConditionRuleValue
    End Class

End Namespace

Namespace XtraGrid.Columns

    ''' <summary>
    ''' A column: shows the row object's <see cref="FieldName"/> property (or field) under
    ''' <see cref="Caption"/>, formatted by <see cref="DisplayFormat"/>. Only Visible columns are
    ''' shown, in VisibleIndex order.
    ''' </summary>
    Public Class GridColumn
        ''' <summary>Cell text alignment (Center is applied).</summary>
        Public ReadOnly Property AppearanceCell As New AppearanceObject()
        ''' <summary>Header text alignment (Center is applied).</summary>
        Public ReadOnly Property AppearanceHeader As New AppearanceObject()
        Public Property Caption As String = ""
        Public ReadOnly Property DisplayFormat As New FormatInfo()
        Public Property FieldName As String = ""
        Public Property MinWidth As Integer
        Public Property Name As String
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 75

        ''' <summary>The row object's value for this column, read by reflection.</summary>
        Public Function GetValue(row As Object) As Object
            If row Is Nothing OrElse String.IsNullOrEmpty(Me.FieldName) Then Return Nothing
            Dim p As Reflection.PropertyInfo = row.GetType().GetProperty(Me.FieldName)
            If p IsNot Nothing Then Return p.GetValue(row, Nothing)
            Dim f As Reflection.FieldInfo = row.GetType().GetField(Me.FieldName)
            Return If(f Is Nothing, Nothing, f.GetValue(row))
        End Function

        ''' <summary>The row's value for this column as displayed.</summary>
        Public Function GetDisplayText(row As Object) As String
            Return Me.DisplayFormat.GetDisplayText(Me.GetValue(row))
        End Function
    End Class

    ''' <summary>Sorts a view's rows by a column.</summary>
    Public Class GridColumnSortInfo
        Public Sub New(column As GridColumn, sortOrder As ColumnSortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property SortOrder As ColumnSortOrder
    End Class

End Namespace

Namespace XtraGrid.Views.Base

    ''' <summary>A view of a <see cref="GridControl"/>.</summary>
    Public MustInherit Class BaseView
        Implements ISupportInitialize

        ''' <summary>Raised, with the view as sender, when a row is double-clicked.</summary>
        Public Event DoubleClick As EventHandler

        Public Property GridControl As GridControl
        Public Property Name As String

        ''' <summary>Fills the grid from the data source (and lays out the columns).</summary>
        Friend MustOverride Sub Populate(rebuildColumns As Boolean)

        Friend Sub OnDoubleClick()
            RaiseEvent DoubleClick(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Lays out the columns once the designer has set them.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Me.Populate(True)
        End Sub
    End Class

End Namespace

Namespace XtraGrid.Views.Grid

    ''' <summary>Fonts of the header row and the data rows.</summary>
    Public Class GridViewAppearances
        Public ReadOnly Property HeaderPanel As New AppearanceObject()
        Public ReadOnly Property Row As New AppearanceObject()
    End Class

    ''' <summary>Editing options (stored only; the grid is read-only).</summary>
    Public Class GridOptionsBehavior
        Public Property AllowAddRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDeleteRows As DefaultBoolean = DefaultBoolean.Default
        Public Property Editable As Boolean = True
    End Class

    ''' <summary>Customization options (stored only).</summary>
    Public Class GridOptionsCustomization
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowSort As Boolean = True
    End Class

    ''' <summary>Menu options (stored only).</summary>
    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class

    ''' <summary>Selection options; without EnableAppearanceFocusedRow a selected row keeps its colour.</summary>
    Public Class GridOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
    End Class

    ''' <summary>View options (stored only).</summary>
    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
    End Class

    ''' <summary>
    ''' Lays out its <see cref="Columns"/> in the GridControl's grid and fills it with the
    ''' DataSource rows, ordered by <see cref="SortInfo"/> and coloured by <see cref="FormatRules"/>.
    ''' A row handle is the row's index in that display order.
    ''' </summary>
    Public Class GridView
        Inherits BaseView

        Private mRows As New List(Of Object)()

        Public ReadOnly Property Appearance As New GridViewAppearances()
        Public ReadOnly Property Columns As New List(Of GridColumn)()
        Public ReadOnly Property FormatRules As New List(Of XtraGrid.GridFormatRule)()
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior()
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization()
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu()
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection()
        Public ReadOnly Property OptionsView As New GridOptionsView()
        Public ReadOnly Property SortInfo As New List(Of GridColumnSortInfo)()

        ''' <summary>Shows the rows' current values and colours again.</summary>
        Public Sub RefreshData()
            Me.Populate(False)
        End Sub

        ''' <summary>The row object at <paramref name="rowHandle"/>, or Nothing.</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            Return If(rowHandle >= 0 AndAlso rowHandle < Me.mRows.Count, Me.mRows(rowHandle), Nothing)
        End Function

        ''' <summary>The row object of the current row, or Nothing.</summary>
        Public Function GetFocusedRow() As Object
            Dim g As DataGridView = Me.GridControl?.Grid
            Return If(g?.CurrentCell Is Nothing, Nothing, Me.GetRow(g.CurrentCell.RowIndex))
        End Function

        ''' <summary>The handles of the selected rows, in display order.</summary>
        Public Function GetSelectedRows() As Integer()
            If Me.GridControl Is Nothing Then Return New Integer() {}
            Return Me.GridControl.Grid.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) r.Index).OrderBy(Function(i) i).ToArray()
        End Function

        ''' <summary>
        ''' The handle of the first row from <paramref name="startRowHandle"/> whose displayed text
        ''' in <paramref name="column"/> equals <paramref name="text"/>; Int32.MinValue if none.
        ''' </summary>
        Public Function LocateByDisplayText(startRowHandle As Integer, column As GridColumn, text As String) As Integer
            For i As Integer = Math.Max(0, startRowHandle) To Me.mRows.Count - 1
                If column.GetDisplayText(Me.mRows(i)) = text Then Return i
            Next
            Return Int32.MinValue
        End Function

        Friend Overrides Sub Populate(rebuildColumns As Boolean)
            If Me.GridControl Is Nothing Then Return
            Dim g As DataGridView = Me.GridControl.Grid
            If rebuildColumns Then
                g.Rows.Clear()
                g.Columns.Clear()
                If Me.Appearance.HeaderPanel.Font IsNot Nothing Then g.ColumnHeadersDefaultCellStyle.Font = Me.Appearance.HeaderPanel.Font
                g.ColumnHeadersHeight = If(g.ColumnHeadersDefaultCellStyle.Font, g.Font).Height + 10
                If Me.Appearance.Row.Font IsNot Nothing Then
                    g.DefaultCellStyle.Font = Me.Appearance.Row.Font
                    g.RowTemplate.Height = Me.Appearance.Row.Font.Height + 8
                End If
                For Each col As GridColumn In Me.Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex)
                    Dim dc As New DataGridViewTextBoxColumn With {.HeaderText = col.Caption, .Tag = col,
                        .MinimumWidth = Math.Max(2, col.MinWidth), .Width = col.Width, .SortMode = DataGridViewColumnSortMode.NotSortable}
                    If col.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center Then dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    If col.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center Then dc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    g.Columns.Add(dc)
                Next
            End If

            ' Rows in SortInfo order (a stable sort, so equal keys keep the list's order).
            Dim rows As IEnumerable(Of Object) = If(TryCast(Me.GridControl.DataSource, System.Collections.IEnumerable)?.Cast(Of Object)(), Enumerable.Empty(Of Object)())
            For Each s As GridColumnSortInfo In Enumerable.Reverse(Me.SortInfo)
                Dim col As GridColumn = s.Column
                If s.SortOrder = ColumnSortOrder.Ascending Then rows = rows.OrderBy(Function(r) col.GetValue(r), Comparer(Of Object).Default)
            Next
            Me.mRows = rows.ToList()

            If g.Columns.Count = 0 Then Return
            If g.Rows.Count <> Me.mRows.Count Then
                g.Rows.Clear()
                If Me.mRows.Count > 0 Then g.Rows.Add(Me.mRows.Count)
            End If
            For i As Integer = 0 To Me.mRows.Count - 1
                Dim row As DataGridViewRow = g.Rows(i)
                For Each dc As DataGridViewColumn In g.Columns
                    row.Cells(dc.Index).Value = DirectCast(dc.Tag, GridColumn).GetDisplayText(Me.mRows(i))
                Next
                Dim back As Color = Me.GetRowBackColor(Me.mRows(i))
                row.DefaultCellStyle.BackColor = back
                If Not Me.OptionsSelection.EnableAppearanceFocusedRow Then
                    row.DefaultCellStyle.SelectionBackColor = If(back.IsEmpty, g.DefaultCellStyle.BackColor, back)
                    row.DefaultCellStyle.SelectionForeColor = g.DefaultCellStyle.ForeColor
                End If
            Next
        End Sub

        ''' <summary>The BackColor of the first row rule the row meets; Color.Empty if none.</summary>
        Private Function GetRowBackColor(row As Object) As Color
            For Each fr As XtraGrid.GridFormatRule In Me.FormatRules
                If fr.ApplyToRow AndAlso fr.Column IsNot Nothing AndAlso fr.Rule IsNot Nothing AndAlso fr.Rule.IsMet(fr.Column.GetValue(row)) Then Return fr.Rule.Appearance.BackColor
            Next
            Return Color.Empty
        End Function
    End Class

End Namespace
