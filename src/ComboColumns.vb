''' <summary>
''' DataTable に連結したグリッドのコンボ列（表示は DisplayMember、値は ValueMember）を、Mono の Windows Forms
''' でも Windows と同じく使えるようにする。Mono はセルの値をそのまま表示し、編集用コンボを先頭の項目で始め、
''' 確定時には選んだ項目の表示文字列をセルに入れるため。
''' </summary>
Module ComboColumns

    ''' <summary>
    ''' 各画面の Load で、コンボ列を差し替える前に呼ぶ。Windows では何もしない。
    ''' </summary>
    Public Sub BindComboColumns(ByVal grid As DataGridView)
        ' On the .NET Framework, Type.GetType returns Nothing for "Mono.Runtime", so the grid
        ' keeps its own combo behaviour and no BindingContext or handler change is made.
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        ' 最初の編集でフォームの BindingContext が作られると、グリッドが連結し直されて編集がその行の先頭列へ移るため、先に作る
        grid.FindForm().BindingContext = New BindingContext
        ' 画面を再び開くと、現在セルが新規行に置かれてその行が編集中の扱いになり、列の差し替えが失敗するため外す
        grid.CurrentCell = Nothing
        ' 画面は再利用され Load のたびに呼ばれるので、登録は一つだけにする
        RemoveHandler grid.CellFormatting, AddressOf Grid_CellFormatting
        RemoveHandler grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
        RemoveHandler grid.CellValueChanged, AddressOf Grid_CellValueChanged
        ' Removing a handler that is not attached does nothing, so the first Load and every later
        ' Load end with exactly one registration of each of the three handlers.
        AddHandler grid.CellFormatting, AddressOf Grid_CellFormatting
        AddHandler grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
        AddHandler grid.CellValueChanged, AddressOf Grid_CellValueChanged
    End Sub

    ''' <summary>
    ''' 入ったコンボセルを編集にして一覧を開く（Mono では SendKeys の {F4} が "s" の入力として届く）
    ''' </summary>
    Public Sub DropDownComboCell(ByVal grid As DataGridView)
        ' BeginEdit returns False when the cell cannot enter edit mode, and then no list opens; a
        ' non-combo cell stays in edit mode without a drop-down.
        If grid.BeginEdit(False) AndAlso TypeOf grid.EditingControl Is ComboBox Then
            DirectCast(grid.EditingControl, ComboBox).DroppedDown = True
        End If
    End Sub

    ''' <summary>
    ''' コンボ列 columnIndex の項目のうち、ValueMember が value のもの。なければ Nothing
    ''' </summary>
    Private Function FindEntry(ByVal grid As DataGridView, ByVal columnIndex As Integer, ByVal value As Object) As DataRow
        Dim column As DataGridViewComboBoxColumn = Nothing
        If columnIndex >= 0 Then column = TryCast(grid.Columns(columnIndex), DataGridViewComboBoxColumn)
        If column Is Nothing OrElse value Is Nothing Then Return Nothing
        ' The column's DataSource must be a DataTable or DirectCast throws. Values match by text,
        ' so a cell holding the string "3" during editing still finds the item whose ValueMember
        ' is the integer 3; the first matching row wins.
        For Each row As DataRow In DirectCast(column.DataSource, DataTable).Rows
            If row(column.ValueMember).ToString = value.ToString Then Return row
        Next
        Return Nothing
    End Function

    ''' <summary>セルの値の項目の DisplayMember を表示する</summary>
    Private Sub Grid_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
        Dim grid As DataGridView = DirectCast(sender, DataGridView)
        Dim row As DataRow = FindEntry(grid, e.ColumnIndex, e.Value)
        If row IsNot Nothing Then
            ' With FormattingApplied set, the grid shows this name instead of the raw value; a
            ' value with no matching item keeps the default display.
            e.Value = row(DirectCast(grid.Columns(e.ColumnIndex), DataGridViewComboBoxColumn).DisplayMember).ToString
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>
    ''' 編集用コンボをセルの値の項目で始める（値がなければ未選択）。Mono は確定時の表示文字列をセルの今の値の型で
    ''' 変換し、名前の表示は数値にできずに編集が終わらないため、編集中はセルの値を文字列にしておく
    ''' </summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        Dim grid As DataGridView = DirectCast(sender, DataGridView)
        Dim combo As ComboBox = TryCast(e.Control, ComboBox)
        If combo Is Nothing Then Exit Sub
        Dim cell As DataGridViewCell = grid.CurrentCell
        Dim row As DataRow = FindEntry(grid, cell.ColumnIndex, cell.Value)
        ' The DataTable row index is used as the combo index, which presumes the editing combo
        ' lists the items in the DataTable's row order.
        combo.SelectedIndex = If(row Is Nothing, -1, row.Table.Rows.IndexOf(row))
        If cell.Value IsNot Nothing Then
            ' The handler is detached while the value becomes a string, so Grid_CellValueChanged
            ' does not react and write SelectedValue back over it.
            RemoveHandler grid.CellValueChanged, AddressOf Grid_CellValueChanged
            cell.Value = cell.Value.ToString
            AddHandler grid.CellValueChanged, AddressOf Grid_CellValueChanged
        End If
    End Sub

    ''' <summary>確定時、セルに入った表示文字列を、選ばれた項目の ValueMember（未選択なら Nothing）に置き換える</summary>
    Private Sub Grid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim grid As DataGridView = DirectCast(sender, DataGridView)
        Dim combo As ComboBox = TryCast(grid.EditingControl, ComboBox)
        If combo Is Nothing OrElse grid.CurrentCellAddress <> New Point(e.ColumnIndex, e.RowIndex) Then Exit Sub
        ' Writing the cell raises CellValueChanged and re-enters this handler; the second time the
        ' values are equal, so the check ends the loop. An unselected combo gives Nothing and
        ' clears the cell.
        If Not Object.Equals(combo.SelectedValue, grid(e.ColumnIndex, e.RowIndex).Value) Then
            grid(e.ColumnIndex, e.RowIndex).Value = combo.SelectedValue
        End If
    End Sub
End Module
