' Replacement for the MacroSheet engine's forms: a plain grid with OK and Cancel.
Namespace SOLROTIAMacroSheet.MacroSheet

    Friend Class GridForm
        Inherits Form

        Private ReadOnly _grid As New DataGridView With {.Name = "Grid", .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}

        Public Sub New(ByVal title As String, ByVal headers As String(), ByVal rows As IEnumerable(Of String()), ByVal firstColumnReadOnly As Boolean, ByVal addAndRemoveRows As Boolean)
            Text = title
            Dim ok As New Button With {.Name = "cmdOK", .Text = "OK", .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Name = "cmdCancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 35}
            buttons.Controls.AddRange({cancel, ok})
            For Each header In headers
                _grid.Columns.Add(header, header)
            Next
            _grid.Columns(0).ReadOnly = firstColumnReadOnly
            _grid.AllowUserToAddRows = addAndRemoveRows
            _grid.AllowUserToDeleteRows = addAndRemoveRows
            For Each row In rows
                _grid.Rows.Add(row)
            Next
            Controls.Add(_grid)
            Controls.Add(buttons)
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        ''' <summary>
        ''' Shows the grid; the rows as edited, or Nothing when cancelled.
        ''' </summary>
        Public Shared Function Edit(ByVal title As String, ByVal headers As String(), ByVal rows As IEnumerable(Of String()), ByVal firstColumnReadOnly As Boolean, ByVal addAndRemoveRows As Boolean) As List(Of String())
            Using form As New GridForm(title, headers, rows, firstColumnReadOnly, addAndRemoveRows)
                If form.ShowDialog() <> DialogResult.OK Then Return Nothing
                Return form._grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(If(c.Value, ""))).ToArray()).ToList()
            End Using
        End Function

    End Class

End Namespace
