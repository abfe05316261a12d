Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' The program's grid. Its columns come from the designer only, never from the bound
    ''' entities.
    ''' </summary>
    Public Class WICDataGridView
        Inherits DataGridView

        Private _rowValid As Boolean = True

        Public Sub New()
            AutoGenerateColumns = False
        End Sub

        ''' <summary>A button that adds rows to this grid, if the screen has one.</summary>
        Public Property AddRowButton() As Button

        ''' <summary>A button that removes rows from this grid, if the screen has one.</summary>
        Public Property RemoveRowButton() As Button

        ''' <summary>The index of the row whose cell is being edited, -1 when none.</summary>
        Public Property RowEditing() As Integer = -1

        ''' <summary>
        ''' False while the bound rows are invalid; the current row then shows an error mark.
        ''' </summary>
        Public Property RowValid() As Boolean
            Get
                Return _rowValid
            End Get
            Set(ByVal value As Boolean)
                _rowValid = value
                For Each row As DataGridViewRow In Rows
                    row.ErrorText = String.Empty
                Next
                If Not value AndAlso CurrentRow IsNot Nothing Then CurrentRow.ErrorText = "The rows have invalid values."
            End Set
        End Property

        ''' <summary>Applies the program's common grid look.</summary>
        Public Sub SetGridStyle()
            EnableHeadersVisualStyles = False
            ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.MidnightBlue
            ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.WhiteSmoke
            AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.Lavender
            BackgroundColor = System.Drawing.SystemColors.Window
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            If Not e.Cancel Then RowEditing = e.RowIndex
        End Sub

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            RowEditing = -1
            MyBase.OnCellEndEdit(e)
        End Sub

        ''' <summary>
        ''' Commits a pending edit before the current cell moves. Committing can reset the bound
        ''' rows (the screen refreshes its totals), and Mono picks the target cell before it commits.
        ''' </summary>
        Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
            If IsCurrentCellInEditMode AndAlso (columnIndex <> CurrentCellAddress.X OrElse rowIndex <> CurrentCellAddress.Y) AndAlso Not EndEdit() Then Return False
            Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
        End Function

    End Class

End Namespace
