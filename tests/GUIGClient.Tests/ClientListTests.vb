Option Strict Off
Option Explicit On
Imports Xunit

''' <summary>The client, family, order and limitation entries of the main window: the list window
''' (GWGC stand-in) shows the company's rows of the entry's table only.</summary>
Public Class ClientListTests

    ''' <summary>The codes listed by the list window that the action opened; the window is closed.</summary>
    Private Function Listed(ByVal action As Action) As List(Of String)
        action()
        Pump(100)
        Dim frm As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Controls.ContainsKey("grdList"))
        Dim grid = DirectCast(frm.Controls("grdList"), DataGridView)
        Dim codes = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
        frm.Close()
        Return codes
    End Function

    ''' <summary>Each entry lists exactly its own test row of company 1 among every test row written
    ''' (those of company 2 and of the other tables and criteria); the status bar gets the count.</summary>
    <Fact>
    Public Sub EachEntryListsTheCompanysRowsOfItsTableOnly()
        SignIn()
        For Each t In {"PaymentOrder", "Orders", "Family", "LimitValue", "Client"}
            Exec("DELETE FROM " & t & " WHERE Code LIKE 'CLT%'")
        Next
        For Each c In {"1", "2"}
            Exec("INSERT INTO Client (CompanyCode, Code) VALUES (@p0, 'CLTC' || @p0)", c)
            Exec("INSERT INTO Family (CompanyCode, Code) VALUES (@p0, 'CLTF' || @p0)", c)
            Exec("INSERT INTO Orders (CompanyCode, Code) VALUES (@p0, 'CLTO' || @p0)", c)
            Exec("INSERT INTO PaymentOrder (CompanyCode, Code) VALUES (@p0, 'CLTP' || @p0)", c)
            For t As Integer = 0 To 2
                Exec("INSERT INTO LimitValue (CompanyCode, CriteriaType, Code) VALUES (@p0, @p1, 'CLTL' || @p1 || @p0)", c, t)
            Next
        Next
        Dim main = MainWindow()
        Dim entries As New Dictionary(Of String, Action) From {
            {"CLTC1", Sub() main.mnuClient_Click(Nothing, Nothing)}, {"CLTF1", Sub() main.mnuFamily_Click(Nothing, Nothing)},
            {"CLTO1", Sub() main.mnuOrderSale_Click(Nothing, Nothing)}, {"CLTP1", Sub() main.mnuOrderPayment_Click(Nothing, Nothing)},
            {"CLTL01", Sub() main.mnuLimitPopulation_Click(Nothing, Nothing)}, {"CLTL11", Sub() main.mnuLimitOrder_Click(Nothing, Nothing)},
            {"CLTL21", Sub() main.mnuLimitPaymentOrder_Click(Nothing, Nothing)}}
        For Each entry In entries
            Dim codes = Listed(entry.Value)
            Assert.Equal({entry.Key}, codes.Where(Function(c) c.StartsWith("CLT")))
            If Not entry.Key.StartsWith("CLTL") Then Assert.Equal(codes.Count & " row(s)", main.StatusBar1.Panels(0).Text)
        Next
    End Sub
End Class
