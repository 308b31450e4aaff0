Option Strict Off
Option Explicit On

Namespace GBasic

    ''' <summary>A text value with its SQL conversions.</summary>
    Public Class GBString
        Public Property Value As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal value As String)
            Me.Value = value
        End Sub

        ''' <summary>The value as a quoted SQL literal.</summary>
        Public Function VBtoSQL() As String
            Return "'" & Replace(If(Value, ""), "'", "''") & "'"
        End Function

        ''' <summary>The comparison and the literal, appended straight after a column name.</summary>
        Public Function VBtoSQLEgal() As String
            Return "=" & VBtoSQL()
        End Function

        ''' <summary>Sets Value from a database field, or from a result-set column; DBNull gives "".</summary>
        Public Sub SQLToVB(ByVal dbValue As Object)
            If TypeOf dbValue Is GMDBColumn Then dbValue = CType(dbValue, GMDBColumn).Value
            If dbValue Is Nothing OrElse IsDBNull(dbValue) Then Value = "" Else Value = CStr(dbValue)
        End Sub

        ''' <summary>Splits Value at the first sep into head and rest; Value is left as it is.</summary>
        Public Sub Separate(ByVal sep As String, ByRef head As String, ByRef rest As String, Optional ByVal compare As CompareMethod = CompareMethod.Binary)
            Dim text As String = If(Value, "")
            Dim i As Integer = InStr(1, text, sep, compare)
            If i = 0 Then
                head = text
                rest = ""
            Else
                head = Left(text, i - 1)
                rest = Mid(text, i + Len(sep))
            End If
        End Sub

        Public Overrides Function ToString() As String
            Return Value
        End Function
    End Class

    Public Class GBBoolean
        Public Property Value As Boolean

        Public Function VBtoSQL(ByVal baseType As Object) As String
            Return If(Value, "TRUE", "FALSE")
        End Function
    End Class

    Public Class GBInteger
        Public Property Value As Short
    End Class

    Public Class GBDate
        Public Property Value As Date

        Public Sub New()
        End Sub

        Public Sub New(ByVal value As Date)
            Me.Value = value
        End Sub

        ''' <summary>The date as two-digit day and month and four-digit year, in the order of the
        ''' current culture, so that CDate reads it back.</summary>
        Public ReadOnly Property DateFormatString() As String
            Get
                Dim pattern As String = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.ToLowerInvariant()
                Dim parts = New List(Of KeyValuePair(Of Integer, String)) From {
                    New KeyValuePair(Of Integer, String)(pattern.IndexOf("d"c), "dd"),
                    New KeyValuePair(Of Integer, String)(pattern.IndexOf("m"c), "MM"),
                    New KeyValuePair(Of Integer, String)(pattern.IndexOf("y"c), "yyyy")}
                Dim format As String = String.Join("/", parts.OrderBy(Function(p) p.Key).Select(Function(p) p.Value))
                Return Value.ToString(format.Replace("/", "'/'"), Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property
    End Class

    Public Class GItem
        Public Property Code As String = ""
        Public Property Suffix As String = ""
        Public Property Label As String = ""

        Public Overrides Function ToString() As String
            Return Label
        End Function
    End Class

    Public Class GItemList
        Inherits List(Of GItem)

        ''' <summary>0-based index of the first item with that code, -1 when absent.</summary>
        Public Function SearchItem(ByVal code As String) As Integer
            Return FindIndex(Function(i) i.Code = code)
        End Function
    End Class

    ''' <summary>A list of integers; Add takes the key and position of a VB collection, which the callers leave empty.</summary>
    Public Class GCollectionInteger
        Inherits List(Of Integer)

        Public Overloads Sub Add(ByVal value As Integer, ByVal key As Object, ByVal before As Object, ByVal after As Object)
            MyBase.Add(value)
        End Sub
    End Class

    Public Class GDeclaration
        Public Enum EErrorLevel
            Warning
            FatalError
            EDisplayOnly
        End Enum
    End Class

    ''' <summary>Calendar kinds stored in Calendar.Type.</summary>
    Public Enum EPeriodType
        EPTCalendar = 3
    End Enum

    Public Enum GCalendarType
        EPeriod = EPeriodType.EPTCalendar
    End Enum

    Public Class GCalendarBase
        Public Enum EType
            EPaymentDate = EPeriodType.EPTCalendar
        End Enum
    End Class

    ''' <summary>Message groups of the libraries in the message catalogue.</summary>
    Public Class GMessage
        Public Const EcfcPaymentHisto As Integer = 11
        Public Enum EGGCClientMessage
            SDTAControl = 21
        End Enum
        Public Enum EGDataMessage
            InitList_CountyCode = 100
        End Enum
    End Class

    Namespace LanguageManagement
        Public Class GGDeclaration
            Public Enum ERList
                ERLUserReport = 13
            End Enum
            Public Enum EMessageCodeLFile
                EMClOrderList = 13
            End Enum
        End Class
    End Namespace
End Namespace
