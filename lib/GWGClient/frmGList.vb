Option Strict Off
Option Explicit On
Imports GBasic

Namespace GWGClient

    ''' <summary>Stand-in for the client-management screens (clients, families, orders, payment
    ''' orders, limitation values), which would outgrow all their callers: one plain read-only
    ''' window that lists the rows read for the call.</summary>
    Friend Class frmGList
        Inherits Form

        Friend ReadOnly grdList As New DataGridView With {
            .Name = "grdList", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}
        ''' <summary>Shows the status text, since the limitation lists have no status callback.</summary>
        Friend ReadOnly stbStatus As New StatusStrip With {.Name = "stbStatus", .SizingGrip = False}

        Friend Sub New(ByVal caption As String, ByVal columns() As String, ByVal rs As GMDBResultSet)
            Text = caption
            Width = 640
            Height = 400
            StartPosition = FormStartPosition.CenterScreen
            For Each c As String In columns
                grdList.Columns.Add(c, c)
            Next
            While Not rs.EOF
                grdList.Rows.Add(columns.Select(Function(c) rs(c).Value).ToArray())
                rs.MoveNext()
            End While
            rs.Close()
            Controls.Add(grdList)
            Controls.Add(stbStatus)
        End Sub
    End Class
End Namespace
