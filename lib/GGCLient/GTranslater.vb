Option Strict Off
Option Explicit On
Imports GBasic

Namespace GGCLient

    ''' <summary>A link between a DTA code (list type DListType, code DCode) and a code of a configured
    ''' info list (FCode in list FListCode of company FCompanyCode). Each direction has its own table.</summary>
    Public MustInherit Class GTranslater
        Private Shared ReadOnly Cols() As String = {"DListType", "DCode", "FCompanyCode", "FListCode", "FCode"}
        Private ReadOnly mTable As String

        Public Property DListType As New GBString
        Public Property DCode As New GBString
        Public Property FCompanyCode As New GBString
        Public Property FListCode As New GBString
        Public Property FCode As New GBString

        Protected Sub New(ByVal table As String)
            mTable = table
        End Sub

        Protected Function Load(ByVal where As String, ByVal ParamArray params() As Object) As Boolean
            Return GRecord.Load(Me, Cols, "SELECT * FROM " & mTable & " WHERE " & where, params)
        End Function

        ''' <summary>Inserts the link inside the caller's transaction.</summary>
        Public Function AddNew() As Boolean
            Return GRecord.Insert(False, mTable, Me, Cols)
        End Function
    End Class

    ''' <summary>DTA code to configured-list code (table DTA2FlexTranslation).</summary>
    Public Class GFlexTranslater
        Inherits GTranslater

        Public Sub New()
            MyBase.New("DTA2FlexTranslation")
        End Sub

        ''' <summary>Loads the link of a DTA code; FCode gives the configured-list code.</summary>
        Public Function Find(ByVal DListType As GBString, ByVal DCode As GBString) As Boolean
            Return Load("DListType=@p0 AND DCode=@p1", DListType.Value, DCode.Value)
        End Function
    End Class

    ''' <summary>Configured-list code to DTA code (table Flex2DTATranslation).</summary>
    Public Class GDTATranslater
        Inherits GTranslater

        Public Sub New()
            MyBase.New("Flex2DTATranslation")
        End Sub

        ''' <summary>Loads the link of a configured-list code; DCode gives the DTA code.</summary>
        Public Function Find(ByVal FCompanyCode As GBString, ByVal FListCode As GBString, ByVal FCode As GBString) As Boolean
            Return Load("FCompanyCode=@p0 AND FListCode=@p1 AND FCode=@p2", FCompanyCode.Value, FListCode.Value, FCode.Value)
        End Function
    End Class
End Namespace
