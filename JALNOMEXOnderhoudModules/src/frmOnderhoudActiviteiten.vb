Imports JalvoVio.dbAutofin
Imports JalvoVio

''' <summary>
''' Maintenance form for one planning activity. It has two modes: lookup, where only the selection
''' group is enabled, and edit, where only the settings group is enabled and m_Activity holds the
''' record being edited.
''' </summary>
Public Class frmOnderhoudActiviteiten

#Region "Public Declarations"

    'Global DataConnection
    Private WithEvents g_DC As JalvoVio.JalvoVio

    'Module level referenced object
    Private m_Activity As dbAutofin.Data.PlanningActiviteit = Nothing

#End Region

    'Global functions object
    Private g_GF As New A_Controls_Net.A_GlobalFunctions
    Private g_Constants As JalvoVio.Constants

#Region " Constructor "

    ''' <summary>
    ''' DataConnection must not be Nothing, because its database name and connection string are read
    ''' here to load the field constants.
    ''' </summary>
    Public Sub New(ByRef DataConnection As JalvoVio.JalvoVio)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'Store the DataConnection to a global var for future purposes.
        g_DC = DataConnection
        'Init constants
        g_Constants = New JalvoVio.Constants(g_DC.DatabaseName, "CConstanten", g_DC.ConnectionString)
    End Sub

#End Region

#Region " Overrides "

    'Manage the FKey enabling based on selected control
    Private Sub frmOnderhoudActiviteiten_ControlGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ControlGotFocus
        'Handle FKeys
        If sender Is txtActiviteitID Then
            ' Find is offered only while the activity number has focus. Add is offered only in
            ' lookup mode, and Delete and Save only in edit mode.
            FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.Find, "F6 (Zoeken)")
            FKeysControl.CustomButtons = FKeysControl.CustomButtons Or A_Controls_Net.A_FkeysControl.at_FKeysEnum.Find
        Else
            FKeysControl.CustomButtons = FKeysControl.CustomButtons And (Not A_Controls_Net.A_FkeysControl.at_FKeysEnum.Find)
        End If
        If gbSelectie.Enabled Then
            FKeysControl.CustomButtons = (FKeysControl.CustomButtons Or A_Controls_Net.A_FkeysControl.at_FKeysEnum.Add) And _
                (Not A_Controls_Net.A_FkeysControl.at_FKeysEnum.Delete) And _
                (Not A_Controls_Net.A_FkeysControl.at_FKeysEnum.Save)
        Else
            'Enable the delete button
            FKeysControl.CustomButtons = (FKeysControl.CustomButtons And (Not A_Controls_Net.A_FkeysControl.at_FKeysEnum.Add)) Or _
                A_Controls_Net.A_FkeysControl.at_FKeysEnum.Delete Or _
                A_Controls_Net.A_FkeysControl.at_FKeysEnum.Save
        End If
    End Sub

    Public Sub frmOnderhoudActiviteiten_FKeyPressed(ByVal Button As A_Controls_Net.A_FkeysControl.at_FKeysEnum, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.FKeyPressed
        Select Case Button
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.Close
                ' In edit mode, Close cancels the edit and returns to lookup instead of closing
                ' the form.
                If txtActiviteitID.Enabled Then
                    Me.Close()
                Else
                    'We are editing, so cancel the current selection
                    EnableDetail(False)
                End If
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.Delete
                ' Delete is offered in edit mode only: in lookup mode no activity is being edited.
                If txtActiviteitID.Enabled Then Exit Select
                ' An ID of 0 means a new record that was never stored, so the No branch only
                ' resets the form and nothing is deleted.
                If m_Activity.pact_ActiviteitID > 0 Then
                    If MsgBox("Weet u zeker dat u deze activiteit wilt verwijderen?" & vbCrLf & vbCrLf & _
                        "Alle afspraken gebaseerd op deze activiteit worden ook verwijdert!", _
                        MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Waarschuwing...") = MsgBoxResult.Yes Then
                        'Mark the activiteit as deleted
                        g_DC.DelPlanningActiviteit(m_Activity, True)
                        'Exit add / edit mode.
                        EnableDetail(False)
                    End If
                Else
                    If MsgBox("Weet u zeker dat u deze activiteit wilt verwijderen?", _
                        MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Waarschuwing...") = MsgBoxResult.Yes Then
                        EnableDetail(False)
                    End If
                End If
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.Find
                Me.Focus()
                FindActivity()
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.Save
                If Not txtActiviteitID.Enabled Then StoreData()
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.Add
                'N.B. control in the header (selection fields) is no longer enabled.
                'Add mode activated, so disable the selection, enable the next groupbox.
                AddActivity()
        End Select
    End Sub

    Private Sub frmOnderhoudActiviteiten_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set the form mode to the most common mode for this form.
        Me.StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Normaal_Modus
        'Let's set up the buttons we want to display
        FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.Add, "F8 (Nieuw)")
        ' Only Close is enabled at start. ControlGotFocus turns Find, Add, Delete and Save on or
        ' off as focus moves.
        FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.Save, "F9 (Opslaan)")
        'Disable all buttons.
        FKeysControl.CustomButtons = A_Controls_Net.A_FkeysControl.at_FKeysEnum.Close
        'Intialize the constants for this control.
        InitializeControlConstants(Me)
        'Disable the detail of the form.
        EnableDetail(False)
    End Sub

#End Region

#Region " Find procedures "

    Private Sub FindActivity()
        'Check for appropriate searchname
        Dim frmSearch As New frmSearch(g_DC, "CConstanten")
        Dim dr As DataRow = Nothing
        ' The number is shown with the "000000" format, so leading zeros are stripped before it
        ' becomes the start text of the search, e.g. "000042" becomes "42".
        frmSearch.ShowDialog("PlanningActiviteit", New String() {"pact_naam", "pact_omschrijving"}, New String() {"pact_ActiviteitID"}, _
            New String() {"pact_ActiviteitID", "pact_naam", "pact_omschrijving"}, txtActiviteitID.Text.TrimStart("0"c), Nothing, 0, System.ComponentModel.ListSortDirection.Ascending, dr)
        If dr IsNot Nothing Then
            'Set the ID, I don't know if it was triggered by a click or ENTER-key.
            txtActiviteitID.Text = CStr(dr("pact_ActiviteitID"))
            ' Value is read after Text is set, so the ID comes from the control's own conversion
            ' of the text.
            GetData(CType(txtActiviteitID.Value, Integer))
        End If
    End Sub

#End Region

#Region " DB actions "

    Private Function GetData(ByVal ID As Integer) As Boolean
        Dim recStatus As JalvoVio.JalvoVio.RecordStatus = Nothing
        Dim foundActivities As IQueryable(Of dbAutofin.Data.PlanningActiviteit) = g_DC.GetPlanningActiviteit(ID, False, recStatus)
        'Did we find the requested record?
        If foundActivities IsNot Nothing Then
            'Yes, we found the activity
            'Enable the other group boxes.
            m_Activity = foundActivities.FirstOrDefault
            ' Validation is off here because EnableDetail with validation calls GetData, which
            ' would call EnableDetail again without end.
            EnableDetail(True, False)
            'Fill the controls with the found data.
            With m_Activity
                txtNaam.Value = .pact_Naam
                txtOmschrijving.Value = .pact_Omschrijving
                cbAbsentie.Value = .pact_Absentie
                'Set focus to the last control
                txtNaam.Focus()
            End With
            Return True
        Else
            'No, reset the form.
            EnableDetail(False)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the record was handed to the data connection. If there is no record
    ''' or the name is empty, it returns the default False and the form stays in edit mode.
    ''' </summary>
    Private Function StoreData() As Boolean
        'First check if we have a selected activity.
        'The m_Activity referenced variable is set in three situations:
        'In case of editing an exist activity ...
        'When selected from the existing list of activities ...
        If m_Activity Is Nothing Then
            'Or when a new activity is entered.
            Exit Function
        End If
        With m_Activity
            'Check the mandatory fields
            If Not (txtNaam.Value <> "") Then
                StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Error_Modus
                StatusText = "De activiteitnaam is verplicht"
                txtNaam.Focus()
                Exit Function
            End If
            'Setting data to the record
            .pact_Naam = CStr(txtNaam.Value)
            .pact_Omschrijving = CStr(txtOmschrijving.Value)
            .pact_Absentie = cbAbsentie.Value
            'If it's a new record, the ID column = 0
            If .pact_ActiviteitID = 0 Then
                g_DC.AddPlanningActiviteit(m_Activity)
            Else
                ' With ContinueOnConflict, LINQ to SQL tries every pending update and collects the
                ' conflicts instead of stopping at the first one.
                g_DC.Submit(System.Data.Linq.ConflictMode.ContinueOnConflict, False)
            End If
        End With
        'Because the form has been saved, we can enable the header and disable the detail again.
        EnableDetail(False)
        Return True
    End Function

#End Region

#Region " Clear and enable controls "

    Private Sub ClearControls()
        'Always clear the whole form.
        txtActiviteitID.Text = ""
        txtNaam.Text = ""
        txtOmschrijving.Text = ""
        cbAbsentie.Value = False
        ' Once this is Nothing, StoreData does nothing until a lookup or Add sets a new record.
        m_Activity = Nothing
        StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Normaal_Modus
    End Sub

    ''' <summary>
    ''' With validation on, an ID above 0 is loaded, and an empty or zero ID starts a new activity.
    ''' It returns False only when the ID is not found.
    ''' </summary>
    Private Function EnableDetail(Optional ByVal Enable As Boolean = True, Optional ByVal DoValidation As Boolean = True) As Boolean
        If Enable Then
            'Validate whether the Activity can be found.
            If DoValidation Then
                If txtActiviteitID.Value > 0 Then
                    'Try to find the activity.
                    If GetData(CInt(txtActiviteitID.Value)) Then
                        StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Normaal_Modus
                        'GetData already maintains the state for the valid selection
                    Else
                        StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Error_Modus
                        StatusText = "Activiteit niet gevonden"
                        Return False
                    End If
                Else
                    'Activiteit onbekend - nieuwe Activiteit toevoegen
                    AddActivity()
                    Return True
                End If
            End If
            gbSelectie.Enabled = False
            gbInstellingen.Enabled = True
        Else
            gbSelectie.Enabled = True
            gbInstellingen.Enabled = False
            ClearControls()
            txtActiviteitID.Focus()
        End If
        Return True
    End Function

#End Region

#Region " Initialize AEF controls - Group & DataField "

    ''' <summary>
    ''' Only controls of type A_Text receive settings from the constants table. All other controls
    ''' keep their designer values.
    ''' </summary>
    Private Sub Init_A_Control(ByRef Control As Object)
        If TypeOf Control Is A_Controls_Net.A_Text Then
            'The only real AEF control on this form.
            With CType(Control, A_Controls_Net.A_Text)
                'Does this control has a datatable defined?
                If .DataTable <> "" AndAlso .DataField <> "" Then
                    'Yes, Load the constant values for that record from the constants table.
                    Dim tConstant As New JalvoVio.Constants.Constant
                    ' If no constant exists for this table and field, the control keeps its
                    ' designer settings.
                    If g_Constants.GetConstant(.DataTable, .DataField, tConstant) Then
                        'If the record is found, set all properties from that to the control constants / defaults.
                        .AllowNegative = tConstant.AllowNegative
                        .AllowSpace = tConstant.AllowSpace
                        .FilterString = tConstant.CustomFilterString
                        .DataType = tConstant.DataType
                        .DefaultValue = tConstant.DefaultValue
                        .FormatString = tConstant.FormatString
                        .LinkField = tConstant.LinkField
                        .LinkKeyField = tConstant.LinkKeyField
                        .LinkTable = tConstant.LinkTabel
                        .MaxLength = tConstant.MaxLength
                        .MaxValue = tConstant.MaxValue
                        .MinValue = tConstant.MinValue
                        .NrOfDecimals = tConstant.NrOfDecimals
                        .SelectAllOnEnter = tConstant.TextSelectTextOnFocus
                        .Style = CType(tConstant.TextStyle, A_Controls_Net.A_Text.at_A_TextStyles)
                        .ToolTip = tConstant.ToolTip
                        .UseMinMaxValues = tConstant.UseMinMaxValues
                        .TextAlign = CType(tConstant.Alignment, HorizontalAlignment)
                        .Invalidate()
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Walks the whole control tree from the form down, so controls inside group boxes are reached
    ''' too.
    ''' </summary>
    Private Sub InitializeControlConstants(ByRef control As Control)
        'Initialize this control
        Init_A_Control(control)
        'In case the controls, being initialized, are containers as well (group box, tab control...),
        'we must go in recursion.
        If control.HasChildren Then
            'Controls on the form
            For Each childControl As Control In control.Controls
                InitializeControlConstants(childControl)
            Next
        End If
    End Sub

#End Region

#Region " Special subs "

    Private Sub AddActivity()
        Me.StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Muteerbaar_Modus
        Me.StatusText = "Een nieuwe activiteit toevoegen"
        ' An ID of 0 marks the record as new, so StoreData inserts it instead of updating.
        txtActiviteitID.Value = 0
        'Enable the other group boxes.
        m_Activity = New dbAutofin.Data.PlanningActiviteit
        'Because new record, set activiteitID to 0
        m_Activity.pact_ActiviteitID = 0
        ' Validation must be off, because with ID 0 EnableDetail would call AddActivity again.
        EnableDetail(True, False)
        txtNaam.Focus()
    End Sub

#End Region

#Region " Control Events "

    Private Sub txt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtActiviteitID.Validated, _
        txtOmschrijving.Validated, _
        txtNaam.Validated

    End Sub

    Private Sub txtActiviteitID_ValidationError(ByVal Message As String) Handles txtActiviteitID.ValidationError
        Me.StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Error_Modus
        Me.StatusText = Message
    End Sub

    Private Sub frmOnderhoudActiviteiten_SpecialKeyPressed(ByVal Key As System.Windows.Forms.Keys) Handles Me.SpecialKeyPressed
        'Check for empty record when ENTER has been pressed on the first element.
        If Me.ActiveControl Is txtActiviteitID Then
            If Key = Keys.Enter Then
                ' Validate runs first so that Value reflects the typed text before EnableDetail
                ' reads it.
                txtActiviteitID.Validate()
                EnableDetail(True, True)
            End If
        End If
    End Sub

#End Region

End Class
