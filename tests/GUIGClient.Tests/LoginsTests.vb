Option Strict Off
Option Explicit On
Imports Xunit

''' <summary>frmLogins: the company's web-service logins, New and Open through the editor, Delete.</summary>
Public Class LoginsTests

    ''' <summary>Signs in as ADMIN with the test logins LGb, LGa of company 1 and LGc of company 2,
    ''' and opens the window.</summary>
    Private Function OpenLogins() As GUIGClient.frmLogins
        SignIn()
        ' Every LG login is removed first, so reruns start from the same rows; LGb is inserted
        ' before LGa, so a sorted list can only come from the window's own ordering.
        Exec("DELETE FROM WebLogin WHERE ""User"" LIKE 'LG%'")
        Exec("INSERT INTO WebLogin (CompanyCode, ""User"", Password, CashDeskCode) VALUES ('1', 'LGb', 'b', '01'), ('1', 'LGa', 'a', '01'), ('2', 'LGc', 'c', '01')")
        Dim frm As New GUIGClient.frmLogins
        frm.Show()
        Pump()
        Return frm
    End Function

    ''' <summary>
    ''' Users reads column 1 of each visible row, so the result is the user names in the order the
    ''' grid shows them, joined by commas, such as "LGa,LGb".
    ''' </summary>
    Private Function Users(ByVal frm As GUIGClient.frmLogins) As String
        Return String.Join(",", Enumerable.Range(0, frm.TDBGrid1.VisibleRows).Select(Function(i) frm.TDBGrid1.Columns(1).CellText(i)))
    End Function

    <Fact>
    Public Sub ListsTheCompanysLoginsInUserOrder()
        Dim frm = OpenLogins()
        Assert.Contains("LGa,LGb", Users(frm))
        ' Comparing with the database's sorted list of company 1 shows the window holds exactly
        ' that company's logins, with LGc of company 2 left out, in user order.
        Assert.Equal(Scalar("SELECT string_agg(""User"", ',' ORDER BY ""User"") AS v FROM WebLogin WHERE CompanyCode='1'"), Users(frm))
        frm.Close()
    End Sub

    ''' <summary>New with an empty user saves nothing; New with a user adds the row and selects it;
    ''' Open then changes its password.</summary>
    <Fact>
    Public Sub NewAndOpenGoThroughTheEditor()
        Dim frm = OpenLogins()
        ' fill sets the user only when one is given, so Nothing keeps the user of an opened row;
        ' it returns False, as Criterion does in the journal tests, and presses no button itself.
        Dim fill = Function(user As String, password As String) _
            Function(f As Form)
                If user IsNot Nothing Then f.Controls("txtUser").Text = user
                f.Controls("txtPassword").Text = password
                Return False
            End Function
        ' A single shown message and a count still at 2 mean the empty user was refused and
        ' nothing was saved.
        Assert.Single(Answering(DialogResult.OK, Sub() frm.cmdNew.PerformClick(), fill("", "x")))
        Assert.Equal(2L, Scalar("SELECT COUNT(*) AS v FROM WebLogin WHERE ""User"" LIKE 'LG%' AND CompanyCode='1'"))
        Answering(DialogResult.OK, Sub() frm.cmdNew.PerformClick(), fill("LGnew", "pw1"))
        Assert.Equal("pw1", Scalar("SELECT Password AS v FROM WebLogin WHERE CompanyCode='1' AND ""User""='LGnew'"))
        ' Columns(1).Text reads the current row, so this checks that the new login is the selected
        ' one.
        Assert.Equal("LGnew", frm.TDBGrid1.Columns(1).Text)
        Answering(DialogResult.OK, Sub() frm.cmdOpen.PerformClick(), fill(Nothing, "pw2"))
        Assert.Equal("pw2", Scalar("SELECT Password AS v FROM WebLogin WHERE CompanyCode='1' AND ""User""='LGnew'"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DeleteRemovesEachSelectedRow()
        Dim frm = OpenLogins()
        ' Rows are selected on the DataGridView inside the grid, chosen by their displayed user
        ' name, so LGa and LGb are picked wherever they sit.
        Dim view = DirectCast(frm.TDBGrid1.Controls(0), DataGridView)
        view.ClearSelection()
        For Each row As DataGridViewRow In view.Rows
            row.Selected = frm.TDBGrid1.Columns(1).CellText(row.Index) Like "LG[ab]"
        Next
        Answering(DialogResult.Yes, Sub() frm.cmdDelete.PerformClick())
        Assert.Equal(0L, Scalar("SELECT COUNT(*) AS v FROM WebLogin WHERE ""User"" IN ('LGa', 'LGb')"))
        ' LGc of company 2 must survive, so Delete touches only the selected rows.
        Assert.Equal(1L, Scalar("SELECT COUNT(*) AS v FROM WebLogin WHERE ""User""='LGc'"))
        Assert.DoesNotContain("LGa", Users(frm))
        frm.Close()
    End Sub
End Class
