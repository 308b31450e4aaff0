Option Strict Off
Option Explicit On
Imports GBasic

Namespace GGCLient

    ''' <summary>Copies values between an object's properties and the table columns of the same
    ''' names, and builds the column and parameter lists of the SQL.</summary>
    Friend Module GRecord

        ''' <summary>The property's value as a database parameter (an empty date gives NULL).</summary>
        Friend Function DbValue(ByVal target As Object, ByVal name As String) As Object
            Dim v As Object = target.GetType().GetProperty(name).GetValue(target, Nothing)
            If TypeOf v Is GBString Then Return DirectCast(v, GBString).Value
            If TypeOf v Is GBBoolean Then Return DirectCast(v, GBBoolean).Value
            If TypeOf v Is GBInteger Then Return DirectCast(v, GBInteger).Value
            If TypeOf v Is GBDate Then
                Dim d As Date = DirectCast(v, GBDate).Value
                Return If(d = Date.MinValue, Nothing, CObj(d))
            End If
            If TypeOf v Is [Enum] Then Return Convert.ToInt32(v)
            Return v
        End Function

        ''' <summary>Sets the property from a database value; NULL or Nothing gives the empty value.</summary>
        Friend Sub SetValue(ByVal target As Object, ByVal name As String, ByVal dbValue As Object)
            Dim p As Reflection.PropertyInfo = target.GetType().GetProperty(name)
            Dim v As Object = p.GetValue(target, Nothing)
            If IsDBNull(dbValue) Then dbValue = Nothing
            If TypeOf v Is GBString Then
                DirectCast(v, GBString).Value = If(dbValue Is Nothing, "", CStr(dbValue))
            ElseIf TypeOf v Is GBBoolean Then
                DirectCast(v, GBBoolean).Value = dbValue IsNot Nothing AndAlso CBool(dbValue)
            ElseIf TypeOf v Is GBInteger Then
                DirectCast(v, GBInteger).Value = If(dbValue Is Nothing, 0S, CShort(dbValue))
            ElseIf TypeOf v Is GBDate Then
                DirectCast(v, GBDate).Value = If(dbValue Is Nothing, Date.MinValue, CDate(dbValue))
            ElseIf p.PropertyType.IsEnum Then
                p.SetValue(target, [Enum].ToObject(p.PropertyType, If(dbValue Is Nothing, 0, Convert.ToInt32(dbValue))), Nothing)
            Else
                p.SetValue(target, If(dbValue Is Nothing, Activator.CreateInstance(p.PropertyType), Convert.ChangeType(dbValue, p.PropertyType)), Nothing)
            End If
        End Sub

        ''' <summary>Fills the properties from the current row; with no row they get their empty values.</summary>
        Friend Sub Fill(ByVal target As Object, ByVal names() As String, ByVal rs As GMDBResultSet, Optional ByVal prefix As String = "")
            For Each n As String In names
                SetValue(target, n, If(rs Is Nothing OrElse rs.EOF, Nothing, rs(prefix & n).Value))
            Next
        End Sub

        Friend Function Values(ByVal target As Object, ByVal names() As String) As List(Of Object)
            Return names.Select(Function(n) DbValue(target, n)).ToList()
        End Function

        ''' <summary>"a,b,c".</summary>
        Friend Function Columns(ByVal names() As String) As String
            Return String.Join(",", names)
        End Function

        ''' <summary>"@p0,@p1,..." for count parameters.</summary>
        Friend Function Placeholders(ByVal count As Integer) As String
            Return String.Join(",", Enumerable.Range(0, count).Select(Function(i) "@p" & i))
        End Function

        ''' <summary>Inserts one row holding the properties of target.</summary>
        Friend Function Insert(ByVal commit As Boolean, ByVal table As String, ByVal target As Object, ByVal names() As String) As Boolean
            Dim sql As String = "INSERT INTO " & table & " (" & Columns(names) & ") VALUES (" & Placeholders(names.Length) & ")"
            Return GGCGlobal.GGC.Run(commit, sql, Values(target, names).ToArray())
        End Function

        ''' <summary>Loads the first row of a query into target; False when there is none or it failed.</summary>
        Friend Function Load(ByVal target As Object, ByVal names() As String, ByVal sql As String, ByVal ParamArray params() As Object) As Boolean
            Dim rs As GMDBResultSet = Nothing
            If Not GGCGlobal.GGC.MDB.Query(sql, rs, params) Then Return False
            If rs.EOF Then Return False
            Fill(target, names, rs)
            rs.Close()
            Return True
        End Function
    End Module
End Namespace
