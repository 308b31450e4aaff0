Option Strict Off
Option Explicit On
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the libraries once, as GGlobal.main does, and signs in; answers the modal
''' dialogs that a step opens; writes test rows.</summary>
Friend Module TestSupport
    Private mStarted As Boolean
    Private ReadOnly mDB As New GBasic.GMDB

    ''' <summary>UpgradeSupport and GGUIGClient.Init on the shipped settings (once).</summary>
    Public Sub EnsureStarted()
        If mStarted Then Exit Sub
        UpgradeSupport.InitUpgradeSupport()
        GUIGClient.GGlobal.UI = New GUIGClient.GGUIGClient
        Assert.True(GUIGClient.GGlobal.UI.Init(), GBasic.GError.Current.Message.Message)
        Assert.True(mDB.Connect(GBasic.GBGlobal.GB.G7Setting("Database", "ConnectionString")))
        mStarted = True
    End Sub

    ''' <summary>Signs in as GGlobal.main does after frmConnect's OK, without the dialog.</summary>
    Public Sub SignIn(Optional ByVal company As String = "1", Optional ByVal user As String = "ADMIN", Optional ByVal password As String = "admin")
        EnsureStarted()
        Dim UI = GUIGClient.GGlobal.UI
        UI.Company.Code.Value = company
        Assert.True(GData.GDGlobal.GD.FindCompany(UI.Company.Code, UI.Company))
        Assert.True(GData.GDGlobal.GD.Connect(UI.Company.Code, New GBasic.GBString(user), New GBasic.GBString(password), True, UI.Cashier, New GData.GCashDesk))
        GGCLient.GGCGlobal.GGC.UserCode.Value = UI.Cashier.Code.Value
        GGCLient.GGCGlobal.GGC.CompanyCode.Value = company
        GGCLient.GGCGlobal.GGC.CConfig.Find(UI.Company.Code)
        GUIGClient.GGlobal.CurRows = New Collection
        For Each key As String In {"8", "10", "13", "15", "23"}
            GUIGClient.GGlobal.CurRows.Add("", key)
        Next
    End Sub

    ''' <summary>The main window, shown (list windows write to its status bar).</summary>
    Public Function MainWindow() As GUIGClient.frmClient
        Dim frm = GUIGClient.frmClient.DefInstance
        If Not frm.Visible Then frm.Show()
        Pump()
        Return frm
    End Function

    ''' <summary>Runs an action; every modal window that opens meanwhile (message boxes, dialogs)
    ''' gets the answer (or, when given, is handled by the answerer) and is closed. Returns the
    ''' titles of the windows answered.</summary>
    Public Function Answering(ByVal answer As DialogResult, ByVal action As Action, Optional ByVal answerer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not before.Contains(f) AndAlso f.Modal Then
                                           seen.Add(f.Text)
                                           If answerer Is Nothing OrElse Not answerer(f) Then
                                               f.DialogResult = answer
                                               f.Close()
                                           End If
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Runs a statement on the test database; values as @p0, @p1 ...</summary>
    Public Sub Exec(ByVal sql As String, ByVal ParamArray values() As Object)
        EnsureStarted()
        Assert.True(mDB.Execute(sql, values), GBasic.GError.Current.Message.Message)
    End Sub

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        EnsureStarted()
        Dim rs As GBasic.GMDBResultSet = Nothing
        Assert.True(mDB.Query(sql, rs, values), GBasic.GError.Current.Message.Message)
        Return If(rs.EOF, Nothing, rs.rdoColumns("v").Value)
    End Function

    ''' <summary>Lets the windows process their pending events (loads, timers).</summary>
    Public Sub Pump(Optional ByVal ms As Integer = 300)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module
