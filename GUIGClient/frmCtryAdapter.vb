' Lets the user pair each country code from one list with a code from a second list, and saves the
' pairs as translation records. Load picks the direction from the company's SDTAControl
' permission. When it is allowed, grid rows come from the configured info list and the choices
' come from CountryCodeEnum; otherwise the two sources swap. InitList must run before LoadGrid,
' because LoadGrid checks candidate codes against LstCountry. Grid edits are copied into myArray
' and raise Modify; OK calls SetChange, which replaces every stored translation of that direction
' inside one transaction, and closing with unsaved changes asks for confirmation.
Option Strict Off
Option Explicit On

Imports GBasic
Imports GUI
Imports GData
Imports System.Windows.Forms


Partial Public Class frmCtryAdapter
    Inherits System.Windows.Forms.Form
#Region "Private constants"
    ''' <summary>
    ''' Column indexes into myArray and tdbCtry: 0 shows the row's country, 1 holds the chosen
    ''' matching code, and 2 keeps the row's own code hidden.
    ''' </summary>
    Private Const CCODE As Short = 2
    Private Const CVOLD As Short = 0
    Private Const CVNEW As Short = 1
    ''' <summary>
    ''' Message indexes passed with the SDTAControl group to FindMessage for the column captions,
    ''' the window title and the missing-configuration error.
    ''' </summary>
    Private Enum Elabel
        ELDTAValue = 0
        ELFlexibleValue = 1
        ELTitle = 2
        ELErrNoConfig = 3
    End Enum
    Private myList As GUI.GTDBGrid
    ''' <summary>
    ''' Backing store bound to tdbCtry, with one row per country, and the grid's Bookmark is used
    ''' directly as its row number.
    ''' </summary>
    Private myArray As New GUI.GXArray
    Private NbrCountry As Integer
    ''' <summary>
    ''' True while myArray holds mappings not yet saved; set by cell edits and by LoadGrid's
    ''' prefilled proposals, and checked on OK and on closing.
    ''' </summary>
    Private Modify As Boolean = False

    ''' <summary>
    ''' Every code the user may pick in column CVNEW, built by InitList with the "*" wildcard first;
    ''' LoadGrid and BeforeColUpdate look codes up here.
    ''' </summary>
    Private LstCountry As GBasic.GItemList

    ''' <summary>
    ''' Set in Load from the SDTAControl permission before anything else runs. It decides which list
    ''' fills the rows, which fills the choices, and which translation type SetChange writes.
    ''' </summary>
    Private OnTop As Boolean = False
#End Region

#Region "Form"
    ''' <summary>
    ''' Cancels the close when unsaved mappings exist and the user answers No; cmdOK clears Modify
    ''' first, so a form closed through OK does not ask.
    ''' </summary>
    Private Sub frmCtryAdapter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Modify Then
            If GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.MMB_YesNo) = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmCtryAdapter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If GGlobal.UI.Company.Allow("SDTAControl") Then
            OnTop = True
        End If

        ' Order matters: LoadMessage and InitList both read OnTop, and LoadGrid needs LstCountry
        ' from InitList for its fallback lookups.
        LoadMessage()
        InitList()
        LoadGrid()
    End Sub
#End Region

#Region "Loadgrid"

    Private Sub LoadMessage()

        Me.cmdOK.Text = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.MGGUIDok)
        Me.cmdCancel.Text = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.MGGUIDCancel)

        ' In the permitted mode the captions swap to match the swapped sources: rows hold
        ' info-list values and choices are enum codes.
        If OnTop Then
            Me.tdbCtry.Columns.Item(CVNEW).Caption = GGlobal.MMessage.FindMessage(GMessage.EGGCClientMessage.SDTAControl, Elabel.ELDTAValue)
            Me.tdbCtry.Columns.Item(CVOLD).Caption = GGlobal.MMessage.FindMessage(GMessage.EGGCClientMessage.SDTAControl, Elabel.ELFlexibleValue)

        Else
            Me.tdbCtry.Columns.Item(CVOLD).Caption = GGlobal.MMessage.FindMessage(GMessage.EGGCClientMessage.SDTAControl, Elabel.ELDTAValue)
            Me.tdbCtry.Columns.Item(CVNEW).Caption = GGlobal.MMessage.FindMessage(GMessage.EGGCClientMessage.SDTAControl, Elabel.ELFlexibleValue)
        End If
        Text = GGlobal.MMessage.FindMessage(GMessage.EGGCClientMessage.SDTAControl, Elabel.ELTitle)

    End Sub

    Private Sub LoadGrid()
        Dim Rowi As Integer
        Dim TempIL As New GData.GInfoListItem
        Dim FindI4 As New GData.GInfoList
        Dim TempString As String = ""
        Dim Found As Boolean = False

        Dim TmpLstCountry As GBasic.GItemList
        Dim CountryPolymorph As GBasic.GItem
        TmpLstCountry = New GBasic.GItemList

        ' Both modes depend on the configured info list, so without it the form reports an error
        ' and closes from inside Load; Modify is still False here, so FormClosing does not prompt.
        If String.IsNullOrEmpty(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCountry.Value) Then
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Class = "FrmTranslate"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Method = "Load"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Info = GGlobal.MMessage.FindMessage(GMessage.EGGCClientMessage.SDTAControl, Elabel.ELErrNoConfig)
            GUI.GErrorMessage.Display((UpgradeSupport.GDataGDGlobal_definst.GD.Error), True)
            Me.Close()
            Exit Sub

        End If

        'Populate the grid with Country codes based on the spanish variant.
        If OnTop Then

            'Modification to replace the constant by welconfig
            FindI4.CompanyCode.Value = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.ILCountry_CompanyCode.Value
            FindI4.Code.Value = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCountry.Value

            'One Item Per Key "COMPANY" was implemented for  infolist I4

            Found = UpgradeSupport.GDataGDGlobal_definst.GD.FindFirstInfoListItem(FindI4, TempIL)

            ' Walks the info list with the find-first/find-next pair on GD, which refills TempIL
            ' on each call until no item remains; each row label reads "code (label)".
            While Found

                CountryPolymorph = New GBasic.GItem()

                CountryPolymorph.Code = TempIL.Code.Value

                CountryPolymorph.Label = TempIL.Code.Value & " (" & TempIL.Label.Value & ")"

                TmpLstCountry.Add(CountryPolymorph)

                Found = (UpgradeSupport.GDataGDGlobal_definst.GD.FindNextInfoListItem(TempIL))

            End While

        Else

            ' Non-permitted mode gives one row per CountryCodeEnum member, coded by the member's
            ' name and labelled with its translated message.
            For Each aCountry As GData.GDeclaration.CountryCodeEnum In [Enum].GetValues(GetType(GData.GDeclaration.CountryCodeEnum))

                CountryPolymorph = New GBasic.GItem()
                CountryPolymorph.Code = [Enum].GetName(GetType(GData.GDeclaration.CountryCodeEnum), aCountry)

                CountryPolymorph.Label = CountryPolymorph.Code & " (" & UpgradeSupport.GDataGDGlobal_definst.GD.MMessage.FindMessage(GMessage.EGDataMessage.InitList_CountyCode, aCountry) & ")"

                TmpLstCountry.Add(CountryPolymorph)


            Next aCountry

        End If

        NbrCountry = TmpLstCountry.Count

        ' Rows run from 0 to NbrCountry-1, so 3 countries give rows 0, 1 and 2; columns 0 to 3 are
        ' allocated, but only 0 to 2 are filled.
        myArray.Redim(0, NbrCountry - 1, 0, 3)
        Rowi = 0
        For Each CountryPolymorph In TmpLstCountry

            myArray.Value(Rowi, CCODE) = CountryPolymorph.Code
            myArray.Value(Rowi, CVOLD) = CountryPolymorph.Label
            ' Prefills column CVNEW from an existing translation. If none exists, a matching code
            ' in the other list is proposed and Modify is raised, so OK will store it as a new
            ' link.
            If OnTop Then

                ' Find looks up a stored DTA link keyed by company code, list code and this row's
                ' code; its DCode is the choice saved earlier.
                Dim FindT3 As New GGCLient.GDTATranslater

                'Modification to replace the constant by welconfig
                If FindT3.Find(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.ILCountry_CompanyCode, UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCountry, New GBasic.GBString(CountryPolymorph.Code)) Then
                    myArray.Value(Rowi, CVNEW) = FindT3.DCode.Value
                ElseIf LstCountry.SearchItem(CountryPolymorph.Code) > 0 Then
                    'To avoid cases during migration when want to go from kgcc 2.0 to 2.2

                    myArray.Value(Rowi, CVNEW) = CountryPolymorph.Code
                    'This will set the Modify Property to True And if an Original
                    ' value is empty And an User set the control To this code, this will be able 
                    ' to create a link 
                    ' during Form Unload (SetChange)
                    Modify = True
                End If
            Else
                ' Flexible translations are keyed by the list type "COUNT" plus the enum code;
                ' FCode holds the saved info-list choice.
                Dim FindT5 As New GGCLient.GFlexTranslater
                If FindT5.Find(New GBasic.GBString("COUNT"), New GBasic.GBString(CountryPolymorph.Code)) Then
                    myArray.Value(Rowi, CVNEW) = FindT5.FCode.Value
                ElseIf UpgradeSupport.GDataGDGlobal_definst.GD.FindInfoListItem(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.ILCountry_CompanyCode, UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCountry, New GBasic.GBString(CountryPolymorph.Code), TempIL) Then
                    'To be able to switch from a flexible link to a SDTA Link after the migration
                    'Modification to replace the constant by welconfig
                    myArray.Value(Rowi, CVNEW) = TempIL.Code.Value
                    'This will set the modified value to True wich means that
                    ' a new DTA link could be created during Form Unload (SetChange)
                    Modify = True

                End If


            End If
            Rowi = Rowi + 1

        Next

        ' Hides the code column from the user, while SetChange still reads the code from myArray.
        Me.tdbCtry.Splits(0).DisplayColumns(CCODE).Visible = False
        myArray.BindToGrid(Me.tdbCtry)

    End Sub

    ''' <summary>
    ''' Builds the choices for column CVNEW twice: as grid ValueItems shown in the dropdown, and as
    ''' LstCountry used for validation. Both start with the "*" wildcard and are filled in the same
    ''' order.
    ''' </summary>
    Private Sub InitList()
        Dim CountryPolymorph As GBasic.GItem
        Dim CountryValueItem As C1.Win.C1TrueDBGrid.ValueItem

        'Generate the list of codes
        LstCountry = New GItemList


        CountryPolymorph = New GBasic.GItem()
        Dim ValuesCollection As C1.Win.C1TrueDBGrid.ValueItems = Me.tdbCtry.Columns.Item(CVNEW).ValueItems

        CountryValueItem = New C1.Win.C1TrueDBGrid.ValueItem()
        'Wild card values 
        CountryValueItem.Value = "*"
        CountryValueItem.DisplayValue = "*"

        CountryPolymorph.Code = "*"
        CountryPolymorph.Label = "*"

        'Add
        ValuesCollection.Values.Add(CountryValueItem)
        LstCountry.Add(CountryPolymorph)


        ' In the permitted mode the choices come from CountryCodeEnum; otherwise they come from
        ' the info list, the reverse of LoadGrid's row source.
        If OnTop Then

            For Each aCountry As GData.GDeclaration.CountryCodeEnum In [Enum].GetValues(GetType(GData.GDeclaration.CountryCodeEnum))


                CountryValueItem = New C1.Win.C1TrueDBGrid.ValueItem()
                CountryPolymorph = New GBasic.GItem()
                CountryPolymorph.Code = [Enum].GetName(GetType(GData.GDeclaration.CountryCodeEnum), aCountry)
                CountryValueItem.Value = CountryPolymorph.Code

                CountryPolymorph.Label = UpgradeSupport.GDataGDGlobal_definst.GD.MMessage.FindMessage(GMessage.EGDataMessage.InitList_CountyCode, aCountry)
                CountryValueItem.DisplayValue = CountryPolymorph.Code & " (" & CountryPolymorph.Label & ")"
                'Add
                LstCountry.Add(CountryPolymorph)
                ValuesCollection.Values.Add(CountryValueItem)

            Next aCountry

        Else
            Dim TempIL As New GData.GInfoListItem
            Dim FindI4 As New GData.GInfoList
            Dim Found As Boolean
            FindI4.CompanyCode.Value = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.ILCountry_CompanyCode.Value
            FindI4.Code.Value = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCountry.Value

            'One Item Per Key "COMPANY" was implemented for  infolist I4

            Found = UpgradeSupport.GDataGDGlobal_definst.GD.FindFirstInfoListItem(FindI4, TempIL)

            While Found

                CountryValueItem = New C1.Win.C1TrueDBGrid.ValueItem()
                CountryPolymorph = New GBasic.GItem()
                CountryPolymorph.Code = TempIL.Code.Value
                CountryValueItem.Value = CountryPolymorph.Code
                CountryPolymorph.Label = TempIL.Label.Value
                CountryValueItem.DisplayValue = CountryPolymorph.Code & " (" & CountryPolymorph.Label & ")"

                LstCountry.Add(CountryPolymorph)
                ValuesCollection.Values.Add(CountryValueItem)

                Found = (UpgradeSupport.GDataGDGlobal_definst.GD.FindNextInfoListItem(TempIL))

            End While
        End If

        ' With Translate on, the column stores each item's Value but shows its DisplayValue "code
        ' (label)".
        ValuesCollection.Translate = True
    End Sub
#End Region

#Region "Cell Update"
    ''' <summary>
    ''' Copies the committed cell into myArray at the current bookmark row and marks the form
    ''' modified; updates to other columns are ignored.
    ''' </summary>
    Private Sub tdbCtry_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) _
    Handles tdbCtry.AfterColUpdate
        Dim ARow As Integer

        ARow = Me.tdbCtry.Bookmark

        Select Case e.ColIndex
            Case CVNEW
                myArray.Value(ARow, e.ColIndex) = Me.tdbCtry.Columns.Item(e.ColIndex).Value
                Modify = True
        End Select
    End Sub

    ''' <summary>
    ''' Typed text that is not a known choice is rolled back to the previous value. An empty cell is
    ''' let through, so a mapping can be cleared.
    ''' </summary>
    Private Sub tdbCtry_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) _
    Handles tdbCtry.BeforeColUpdate
        ' This method is used to avoid the cursor loss before pressing enter in the cell edition mode in the 
        ' ValueItem Control
        If (e.ColIndex = CVNEW) Then

            Dim aCountry As String
            aCountry = Me.tdbCtry.Columns.Item(e.ColIndex).Value
            If Not (String.IsNullOrEmpty(aCountry)) Then
                If LstCountry.SearchItem(aCountry) < 0 Then
                    Me.tdbCtry.Columns.Item(e.ColIndex).Value = e.OldValue

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Records a dropdown pick into myArray the same way AfterColUpdate does; a pick in the hidden
    ''' code column changes nothing.
    ''' </summary>
    Private Sub tdbCtry_ComboSelect(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) _
    Handles tdbCtry.ComboSelect
        Dim ARow As Integer
        ARow = Me.tdbCtry.Bookmark

        Select Case e.ColIndex
            Case CVNEW
                myArray.Value(ARow, e.ColIndex) = Me.tdbCtry.Columns.Item(e.ColIndex).Value
                Modify = True
            Case CCODE
        End Select
    End Sub
#End Region

#Region "Button"
    ''' <summary>
    ''' Saves only when something changed, then shows either the stored error or a success message.
    ''' Modify is cleared whatever the outcome, so the following close does not prompt again.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        If Modify = True Then
            'If modification are done, SetChange is called

            If Not (SetChange()) Then
                GUI.GErrorMessage.Display(UpgradeSupport.GDataGDGlobal_definst.GD.Error)
            Else
                MsgBox(UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.MGGUIDMSGUpdateOK))
            End If

            Modify = False

        End If
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        Me.Close()

    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' Replaces the whole set of translations for the current direction. It deletes every existing
    ''' one, then adds one record per row that has a chosen code, all within a single transaction.
    ''' Returns False without touching anything if the transaction cannot start.
    ''' </summary>
    Private Function SetChange() As Boolean
        Dim Ok As Boolean = False

        ' Start a new Transaction
        Ok = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BeginTransaction()

        If Ok = False Then
            Return False
        End If

        If OnTop Then

            ' Permitted mode clears the DTA links for the configured company, then writes each row
            ' with the info-list code on the F side and the chosen enum code on the D side, under
            ' list type "COUNT".
            Ok = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DeleteAllFlex2DTATranslation(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.ILCountry_CompanyCode)

            For index As Integer = myArray.LowerBound(1) To myArray.UpperBound(1)
                ' Stops at the first failed delete or insert, so Ok stays False once any
                ' step fails.
                If Ok = False Then
                    Exit For
                End If

                ' Rows whose column CVNEW was never set hold DBNull and get no record.
                If Not IsDBNull(myArray.Value(index, CVNEW)) Then
                    Dim CountryDTALink As New GGCLient.GDTATranslater()

                    CountryDTALink.FCompanyCode.Value = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.ILCountry_CompanyCode.Value
                    CountryDTALink.FListCode.Value = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCountry.Value
                    CountryDTALink.FCode.Value = myArray.Value(index, CCODE)
                    CountryDTALink.DListType.Value = "COUNT"
                    CountryDTALink.DCode.Value = myArray.Value(index, CVNEW)
                    Ok = CountryDTALink.AddNew()
                End If
            Next


        Else
            ' Non-permitted mode deletes all "COUNT" flexible translations and writes the mirror
            ' pairing: the enum code on the D side and the chosen info-list code on the F side.
            Ok = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DeleteAllDTA2FlexTranslation(New GBasic.GBString("COUNT"))

            For index As Integer = myArray.LowerBound(1) To myArray.UpperBound(1)
                If Ok = False Then
                    Exit For
                End If
                If Not IsDBNull(myArray.Value(index, CVNEW)) Then
                    Dim FlexCountryTranslator As New GGCLient.GFlexTranslater()

                    FlexCountryTranslator.DListType.Value = "COUNT"
                    FlexCountryTranslator.DCode.Value = myArray.Value(index, CCODE)
                    'Modification to replace the constant by welconfig
                    FlexCountryTranslator.FCompanyCode.Value = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.ILCountry_CompanyCode.Value
                    FlexCountryTranslator.FListCode.Value = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCountry.Value
                    FlexCountryTranslator.FCode.Value = myArray.Value(index, CVNEW)
                    Ok = FlexCountryTranslator.AddNew()
                End If

            Next
        End If
        ' EndTransaction receives Ok, so the batch is closed according to whether the delete and
        ' every insert succeeded.
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.EndTransaction(Ok)


        Return Ok

    End Function

#End Region

End Class
