' Stand-in for the Janus GridEX grid (Janus.Windows.GridEX), which no package registry serves: a
' DataGridView that shows the rows of its DataSource and serves the selected rows.
Namespace Janus.Windows.GridEX

    Public Enum InheritableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum VisualStyle
        Standard
        Office2003
        Office2007
        Office2010
    End Enum

    Public Enum SelectionMode
        SingleSelection
        MultipleSelection
    End Enum

    Public Enum RowType
        Record
        GroupHeader
        GroupFooter
        NewRecord
    End Enum

    Public Enum RowCheckState
        Unchecked
        Checked
        Indeterminate
    End Enum

    Public Class GridEXLayout
        Public Property LayoutString As String
    End Class

    Public Class GridEXCell
        Private ReadOnly mCell As DataGridViewCell
        Friend Sub New(cell As DataGridViewCell)
            mCell = cell
        End Sub
        Public ReadOnly Property Value As Object
            Get
                Return mCell.Value
            End Get
        End Property
    End Class

    Public Class GridEXCellCollection
        Private ReadOnly mRow As DataGridViewRow
        Friend Sub New(row As DataGridViewRow)
            mRow = row
        End Sub
        Default Public ReadOnly Property Item(name As String) As GridEXCell
            Get
                Return New GridEXCell(mRow.Cells(name))
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As GridEXCell
            Get
                Return New GridEXCell(mRow.Cells(index))
            End Get
        End Property
    End Class

    Public Class GridEXRow
        Private ReadOnly mRow As DataGridViewRow
        Friend Sub New(row As DataGridViewRow)
            mRow = row
        End Sub
        Public ReadOnly Property Cells As GridEXCellCollection
            Get
                Return New GridEXCellCollection(mRow)
            End Get
        End Property
        Public ReadOnly Property RowType As RowType
            Get
                Return If(mRow.IsNewRow, RowType.NewRecord, RowType.Record)
            End Get
        End Property
        ''' <summary>
        ''' This value is only stored on the wrapper, and GetRows and SelectedItems build new
        ''' wrappers on every call, so a value set is not seen by a later call and no check box is
        ''' drawn. In Janus the check state belongs to the grid row.
        ''' </summary>
        Public Property CheckState As RowCheckState
    End Class

    Public Class GridEXSelectedItem
        Private ReadOnly mRow As GridEXRow
        Friend Sub New(row As DataGridViewRow)
            mRow = New GridEXRow(row)
        End Sub
        Public ReadOnly Property RowType As RowType
            Get
                Return mRow.RowType
            End Get
        End Property
        Public Function GetRow() As GridEXRow
            Return mRow
        End Function
    End Class

    Public Class GridEX
        Inherits DataGridView

        Public Sub New()
            Me.ReadOnly = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
        End Sub

        ''' <summary>
        ''' DesignTimeLayout, Hierarchical and VisualStyle are only stored in this stub. Columns
        ''' come from the DataSource as DataGridView makes them, whereas Janus builds its columns
        ''' from the layout.
        ''' </summary>
        Public Property DesignTimeLayout As GridEXLayout
        Public Property Hierarchical As Boolean
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleManager As Common.VisualStyleManager

        Public Shadows Property SelectionMode As SelectionMode
            Get
                Return If(MultiSelect, SelectionMode.MultipleSelection, SelectionMode.SingleSelection)
            End Get
            Set(value As SelectionMode)
                MultiSelect = (value = SelectionMode.MultipleSelection)
            End Set
        End Property

        Public Property AllowDelete As InheritableBoolean
            Get
                Return If(AllowUserToDeleteRows, InheritableBoolean.True, InheritableBoolean.False)
            End Get
            Set(value As InheritableBoolean)
                AllowUserToDeleteRows = (value = InheritableBoolean.True)
            End Set
        End Property

        Public Property RowHeaders As InheritableBoolean
            Get
                Return If(RowHeadersVisible, InheritableBoolean.True, InheritableBoolean.False)
            End Get
            Set(value As InheritableBoolean)
                RowHeadersVisible = (value <> InheritableBoolean.False)
            End Set
        End Property

        ''' <summary>The selected rows, in the order they stand in the grid.</summary>
        Public Shadows ReadOnly Property SelectedItems As List(Of GridEXSelectedItem)
            Get
                Dim righe As New List(Of DataGridViewRow)
                For Each r As DataGridViewRow In MyBase.SelectedRows
                    righe.Add(r)
                Next
                righe.Sort(Function(a, b) a.Index.CompareTo(b.Index))
                Return righe.ConvertAll(Function(r) New GridEXSelectedItem(r))
            End Get
        End Property

        Public Function GetRows() As GridEXRow()
            Dim righe As New List(Of GridEXRow)
            For Each r As DataGridViewRow In MyBase.Rows
                If Not r.IsNewRow Then righe.Add(New GridEXRow(r))
            Next
            Return righe.ToArray()
        End Function

        ''' <summary>Reads the data source again, so rows added to a plain list are shown.</summary>
        Public Sub Refetch()
            Dim origine As Object = DataSource
            Dim bs As BindingSource = TryCast(origine, BindingSource)
            If bs IsNot Nothing Then
                bs.ResetBindings(False)
            Else
                DataSource = Nothing
                DataSource = origine
            End If
        End Sub
    End Class

End Namespace
