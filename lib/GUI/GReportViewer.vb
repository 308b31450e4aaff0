Option Strict Off
Option Explicit On

Namespace GUI

    ''' <summary>Stand-in report renderer: no report engine exists here, so a window shows the
    ''' report's title, its header lines and the rows that the report computed.</summary>
    Public Class GReportViewer
        ''' <summary>Where a report goes; every name is the on-screen viewer.</summary>
        Public Enum DestinationEnum
            Screen = 0
            EScreen = 0
            EViewer = 0
        End Enum

        ''' <summary>Opens the viewer window; the rows' column names are the grid's captions.</summary>
        Public Shared Function Show(ByVal title As String, ByVal headerLines As IEnumerable(Of String), ByVal rows As DataTable) As Form
            Dim frm As New Form With {.Text = title, .Width = 800, .Height = 600, .StartPosition = FormStartPosition.CenterScreen}
            Dim grid As New DataGridView With {.Name = "grdRows", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                               .AllowUserToDeleteRows = False, .DataSource = rows}
            Dim header As New TextBox With {.Name = "txtHeader", .Dock = DockStyle.Top, .Multiline = True, .ReadOnly = True, .Height = 100,
                                            .ScrollBars = ScrollBars.Vertical, .Text = String.Join(vbCrLf, {title}.Concat(headerLines))}
            frm.Controls.Add(grid)
            frm.Controls.Add(header)
            frm.Show()
            grid.AutoResizeColumns()
            Return frm
        End Function
    End Class
End Namespace
