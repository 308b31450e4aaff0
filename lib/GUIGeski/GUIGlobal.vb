Option Strict Off
Option Explicit On
Imports C1.Win.C1TrueDBGrid
Imports GUI

Namespace GUIGeski

    ''' <summary>Holds the report-criteria GUI service object.</summary>
    Public Class GUIGlobal
        ''' <summary>
        ''' This single shared instance is what every caller reaches through GUIGlobal.GUG.
        ''' </summary>
        Public Shared ReadOnly Property GUG As New GUGLib
    End Class

    ''' <summary>The report-criteria GUI service object (GUIGlobal.GUG).</summary>
    Public Class GUGLib
        Public Function Init() As Boolean
            Return True
        End Function

        ''' <summary>Fills the criterion column's value items with the criteria in limits, and the
        ''' equality column's with equal / not equal.</summary>
        Public Sub InitLimitationsList(ByVal grid As C1TrueDBGrid, ByVal critCol As Short, ByVal egalCol As Short, ByVal limits As GBasic.GCollectionInteger)
            ' Values are stored as Long so they can be compared with the grid's cell values. Each
            ' display name is the catalogue text numbered by the criterion value, e.g. criterion
            ' 40 shows message 40 of group 201.
            Dim items As ValueItems = grid.Columns(critCol).ValueItems
            For Each criterion As Integer In limits
                items.Values.Add(New ValueItem With {.Value = CLng(criterion), .DisplayValue = GCatalogue.Text(GCatalogue.CriterionNames, criterion)})
            Next
            ' With Translate on, the column shows each item's DisplayValue in place of its stored
            ' number.
            items.Translate = True
            items = grid.Columns(egalCol).ValueItems
            ' Equal (0) is added first and not equal (1) second. ShowCriteria lists its two
            ' choices in the same order.
            For Each egality As Integer In {GDeclaration.EEgalCriteria.EEgal, GDeclaration.EEgalCriteria.ENotEgal}
                items.Values.Add(New ValueItem With {.Value = CLng(egality), .DisplayValue = GCatalogue.Text(GCatalogue.EqualityNames, egality)})
            Next
            items.Translate = True
        End Sub

        ''' <summary>Edits one criterion row. OK writes the choices back into crit and sets
        ''' crit.Label; Cancel leaves crit as it was. The value and its name are typed in, so company
        ''' is not used.</summary>
        Public Function ShowCriteria(ByVal icon As Icon, ByVal company As GData.GCompany, ByVal crit As GCriteria, ByVal items As ValueItems) As DialogResult
            Dim cboCriteria As New ComboBox With {.Name = "cboCriteria", .DropDownStyle = ComboBoxStyle.DropDownList}
            Dim cboEgality As New ComboBox With {.Name = "cboEgality", .DropDownStyle = ComboBoxStyle.DropDownList}
            Dim txtValue As New TextBox With {.Name = "txtValue", .Text = crit.Value.Value}
            Dim txtName As New TextBox With {.Name = "txtName", .Text = crit.Name.Value}
            ' The combo is built from the given value items. The current criterion is matched by
            ' comparing string forms, so a stored 40 selects the item whose value is "40".
            For Each item As ValueItem In items.Values
                cboCriteria.Items.Add(New GBasic.GItem With {.Code = CStr(item.Value), .Label = CStr(item.DisplayValue)})
                If CStr(item.Value) = CStr(crit.Criteria.Value) Then cboCriteria.SelectedIndex = cboCriteria.Items.Count - 1
            Next
            If cboCriteria.SelectedIndex < 0 AndAlso cboCriteria.Items.Count > 0 Then cboCriteria.SelectedIndex = 0
            cboEgality.Items.Add(GCatalogue.Text(GCatalogue.EqualityNames, GDeclaration.EEgalCriteria.EEgal))
            cboEgality.Items.Add(GCatalogue.Text(GCatalogue.EqualityNames, GDeclaration.EEgalCriteria.ENotEgal))
            ' Index 0 is the equal entry, so a true Egality selects 0 and a false one selects 1.
            cboEgality.SelectedIndex = If(crit.Egality.Value, 0, 1)

            Dim result As DialogResult
            Using dlg As New GDialog(Caption(GCatalogue.CaptionCriterion), icon)
                dlg.AddRow(Caption(GCatalogue.CaptionCriterionLabel), cboCriteria)
                dlg.AddRow(Caption(GCatalogue.CaptionEquality), cboEgality)
                dlg.AddRow(Caption(GCatalogue.CaptionValue), txtValue)
                dlg.AddRow(Caption(GCatalogue.CaptionName), txtName)
                result = dlg.Run()
            End Using
            ' On OK, every field is overwritten from the controls and Label is set. On any other
            ' result, crit is not touched.
            If result = DialogResult.OK Then
                If cboCriteria.SelectedItem IsNot Nothing Then crit.Criteria.Value = CType(cboCriteria.SelectedItem, GBasic.GItem).Code
                crit.Egality.Value = (cboEgality.SelectedIndex = 0)
                crit.Value.Value = txtValue.Text
                crit.Name.Value = txtName.Text
                crit.Label.Value = True
            End If
            Return result
        End Function

        ''' <summary>Asks for a period. The dates are filled on OK; cancel.Value tells whether the
        ''' user cancelled.</summary>
        Public Sub ShowPeriod(ByVal startDate As GBasic.GBDate, ByVal endDate As GBasic.GBDate, ByVal cancel As GBasic.GBBoolean)
            ' The pickers are not loaded from startDate or endDate, so they open on their default
            ' value rather than on the current period.
            Dim dtpStart As New DateTimePicker With {.Name = "dtpStart", .Format = DateTimePickerFormat.Short}
            Dim dtpEnd As New DateTimePicker With {.Name = "dtpEnd", .Format = DateTimePickerFormat.Short}
            Dim translator = GUI.GUIGlobal.GU.Translator
            Using dlg As New GDialog(Caption(GCatalogue.CaptionPeriod), Nothing)
                dlg.AddRow(translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EGmDeb), dtpStart)
                dlg.AddRow(translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EGmEnd), dtpEnd)
                ' Any result other than OK, including closing the window, counts as cancelled, and
                ' the dates are then left unchanged.
                cancel.Value = (dlg.Run() <> DialogResult.OK)
            End Using
            If cancel.Value Then Exit Sub
            ' Taking .Date drops the picker's time of day, so only the calendar date is stored.
            startDate.Value = dtpStart.Value.Date
            endDate.Value = dtpEnd.Value.Date
        End Sub

        Private Shared Function Caption(ByVal number As Integer) As String
            Return GCatalogue.Text(GCatalogue.Captions, number)
        End Function
    End Class
End Namespace
