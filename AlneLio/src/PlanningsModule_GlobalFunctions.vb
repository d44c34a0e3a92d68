''' <summary>
''' Copies display and input settings from a constants lookup onto one form control. The control's
''' DataTableName and DataFieldName select the entry, and GetConstant fills the shared constant
''' object when one is found. The branch for the control's type then copies the fields it uses: text
''' boxes get format, style, filter, range, length and default; combo boxes get format and default;
''' checkboxes get only the default. Other control types, or a field with no matching constant, are
''' left unchanged.
''' </summary>
Module PlanningsModule_GlobalFunctions
    Public Sub FillConstants(ByRef Constants As JalvoVio.Constants, ByRef Control As Control)
        'LoadVisualPropertiesFromConstants
        Dim constant As New JalvoVio.Constants.Constant
        If TypeOf Control Is A_Controls_Net.A_TextV3 Then
            Dim txt As A_Controls_Net.A_TextV3 = CType(Control, A_Controls_Net.A_TextV3)
            If Constants.GetConstant(txt.DataTableName, txt.DataFieldName, constant) Then
                txt.FormatString = constant.FormatString
                txt.ControlStyle = CType(constant.TextStyle, A_Controls_Net.Enums.ControlStyles)
                txt.FilterString = constant.CustomFilterString
                ' The two flags are combined with Or, so the constant's custom filter is used
                ' together with number-block filtering.
                txt.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.Custom Or A_Controls_Net.Enums.FilterStringModes.UseNumberBlock
                txt.MinValue = constant.MinValue
                txt.MaxValue = constant.MaxValue
                txt.UseMinMax = constant.UseMinMaxValues
                txt.MaxLength = constant.MaxLength
                txt.MaskString = ""   'Do not set mask, because of possibility to add commas
                txt.Value = constant.DefaultValue
                ' An empty description keeps whatever label the control already had.
                If constant.Omschrijving <> "" Then txt.LabelText = constant.Omschrijving
            End If
            txt = Nothing


        ElseIf TypeOf Control Is A_Controls_Net.A_ComboBox Then
            Dim cmb As A_Controls_Net.A_ComboBox = CType(Control, A_Controls_Net.A_ComboBox)
            If Constants.GetConstant(cmb.DataTableName, cmb.DataFieldName, constant) Then
                cmb.FormatString = constant.FormatString
                cmb.Value = constant.DefaultValue
                If constant.Omschrijving <> "" Then cmb.LabelText = constant.Omschrijving
            End If
            cmb = Nothing

        ElseIf TypeOf Control Is A_Controls_Net.A_Checkbox Then
            Dim chk As A_Controls_Net.A_Checkbox = CType(Control, A_Controls_Net.A_Checkbox)
            If Constants.GetConstant(chk.DataTableName, chk.DataFieldName, constant) Then
                ' The default is converted with CType, so it must be a value VB can turn into a
                ' Boolean.
                chk.Value = CType(constant.DefaultValue, Boolean)
                If constant.Omschrijving <> "" Then chk.LabelText = constant.Omschrijving
            End If
            chk = Nothing

        End If


    End Sub


End Module
