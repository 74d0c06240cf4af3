' A combo box grid column whose header cell is set to DataGridViewAutoFilterColumnHeaderCell in
' the constructor. Its filtering settings are stored on that header cell and reached by casting
' HeaderCell, so giving the column a header of another type makes them throw. The sort mode is
' kept away from Automatic. The shared members pass a whole grid to the header cell class to clear
' or describe its filter.
Imports System.ComponentModel

Public Class DataGridViewAutoFilterComboBoxColumn
    Inherits DataGridViewComboBoxColumn
    ''' <summary>
    ''' DefaultValue only tells the designer what not to serialize; the real value lives on the
    ''' header cell.
    ''' </summary>
    <DefaultValue(True)> Public Property FilteringEnabled() As Boolean
        Get
            Return DirectCast(HeaderCell, DataGridViewAutoFilterColumnHeaderCell).FilteringEnabled
        End Get
        Set(ByVal value As Boolean)
            DirectCast(HeaderCell, DataGridViewAutoFilterColumnHeaderCell).FilteringEnabled = value
        End Set
    End Property
    <DefaultValue(20)> Public Property DropDownListBoxMaxLines() As Integer
        Get
            Return DirectCast(HeaderCell, DataGridViewAutoFilterColumnHeaderCell).DropDownListBoxMaxLines
        End Get
        Set(ByVal value As Integer)
            DirectCast(HeaderCell, DataGridViewAutoFilterColumnHeaderCell).DropDownListBoxMaxLines = value
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the designer and editor, this reports the header type while keeping callers from
    ''' setting it.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DefaultHeaderCellType() As Type
        Get
            Return GetType(DataGridViewAutoFilterColumnHeaderCell)
        End Get
    End Property

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <Browsable(False)>
    <DefaultValue(DataGridViewColumnSortMode.Programmatic)>
    Public Shadows Property SortMode() As DataGridViewColumnSortMode
        Get
            Return MyBase.SortMode
        End Get
        Set(ByVal value As DataGridViewColumnSortMode)
            ' Automatic is refused with InvalidOperationException, so only Programmatic or
            ' NotSortable reach the base property.
            If value = DataGridViewColumnSortMode.Automatic Then
                Throw New InvalidOperationException("A SortMode value of Automatic is incompatible with the DataGridViewAutoFilterColumnHeaderCell type. Use the AutomaticSortingEnabled " &
                                                    "property instead.")
            End If
            MyBase.SortMode = value
        End Set
    End Property
    Public Sub New()
        MyBase.DefaultHeaderCellType = GetType(DataGridViewAutoFilterColumnHeaderCell)
        ' Programmatic matches the DefaultValue above, so a new column already obeys the SortMode
        ' rule.
        MyBase.SortMode = DataGridViewColumnSortMode.Programmatic
    End Sub
    Public Shared Sub RemoveFilter(ByVal dataGridView As DataGridView)
        DataGridViewAutoFilterColumnHeaderCell.RemoveFilter(dataGridView)
    End Sub

    Public Shared Function GetFilterStatus(ByVal dataGridView As DataGridView) As String
        Return DataGridViewAutoFilterColumnHeaderCell.GetFilterStatus(dataGridView)
    End Function

End Class
