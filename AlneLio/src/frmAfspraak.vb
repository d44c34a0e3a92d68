Imports JalvoVio.dbAutofin.Data

''' <summary>
''' The appointment dialog of the planning board: a new appointment (AfspraakID -1) or an existing
''' one, with date, start time, duration, mechanic, work order, activity, notes and recurrence.
''' An existing appointment is locked while open; when another user holds the lock it opens
''' read-only. F4 back, F5 delete, F6 search a work order, F7 to the work order, F8 new work order,
''' F9 save.
''' </summary>
Public Class frmAfspraak

    ''' <summary>
    ''' Result of ShowDialog. AfspraakID stays -1 unless a save finished. AddWerkorder is True only
    ''' after F8 saved the appointment, so the caller can create a work order for that ID.
    ''' </summary>
    Public Structure ReturnValue
        Public AddWerkorder As Boolean
        Public AfspraakID As Integer
    End Structure

    ''' <summary>
    ''' Raised by ShowDialog only after the modal dialog has ended, with the number chosen by F7 and
    ''' only when it is above 0.
    ''' </summary>
    Public Event ShowWerkorder(ByVal WerkorderNummer As Integer)
    ''' <summary>
    ''' Raised from StoreData when the saved start date differs from the date the appointment had
    ''' before: the stored date for an existing one, or the opening date for a new one.
    ''' </summary>
    Public Event DateChanged(ByVal [Date] As Date)

    ''' <summary>
    ''' These are the IDs of the first row in each combo box. StoreData falls back to them when a
    ''' combo has no value.
    ''' </summary>
    Private Const GeenMonteur As Integer = 0
    Private Const GeenActiviteit As Integer = -1

    Private g_DC As JalvoVio.JalvoVio
    ''' <summary>
    ''' The first configuration row, or Nothing when there is none. Each use checks for Nothing: the
    ''' default duration becomes 60 and the overbooking check is skipped.
    ''' </summary>
    Private g_AVastGeg As AVastGeg
    Private g_GF As New A_Controls_Net.A_GlobalFunctions
    Private m_Return As ReturnValue
    Private m_AfspraakID As Integer
    Private m_Datum As Date
    Private m_Werkordernummer As Integer
    Private m_MonteurID As Integer
    Private m_Duur As Integer
    Private m_NotitieAlgemeen As String
    Private m_NotitieMonteur As String

    ''' <summary>
    ''' For an existing appointment this comes from the lookup in ShowDialog and is read by
    ''' LoadAppointment, StoreData and DeleteAppointment. For a new appointment StoreData creates
    ''' it.
    ''' </summary>
    Private m_Afspraak As PlanningAfspraak
    Private m_Gebruiker As PlanningGebruiker
    ''' <summary>
    ''' The recurrence rule of the appointment. It is Nothing when the appointment does not repeat.
    ''' </summary>
    Private m_Herhaling As PlanningHerhaling
    ''' <summary>
    ''' True only while this dialog holds the lock. FormClosing releases it. DeleteAppointment
    ''' clears it once the row is gone, so no unlock is sent for a deleted appointment.
    ''' </summary>
    Private m_Locked As Boolean
    ''' <summary>
    ''' Set when the lock cannot be taken. F5, F6, F8 and F9 are all refused while it is True.
    ''' </summary>
    Private m_ReadOnly As Boolean
    ''' <summary>
    ''' -1 means no jump. F7 sets it, and ShowDialog reads it once the form has closed.
    ''' </summary>
    Private m_JumpToWerkorder As Integer = -1

    Public Sub New(ByVal DC As JalvoVio.JalvoVio)
        InitializeComponent()
        g_DC = DC
        ' FirstOrDefault gives Nothing on an empty result, so g_AVastGeg may be Nothing for the
        ' whole life of the form.
        g_AVastGeg = g_DC.GetAVastGeg().FirstOrDefault
    End Sub

    ''' <summary>
    ''' Shows the dialog modally. AfspraakID -1 starts a new appointment at Datum, prefilled with the
    ''' given work order, mechanic, duration and notes (-1 and "" mean not given); any other ID opens
    ''' that appointment. Returns the ID of the saved appointment (-1 when nothing was saved) and
    ''' whether a new work order was asked for.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal AfspraakID As Integer, ByVal Datum As Date, ByVal Werkordernummer As Integer, ByVal MonteurID As Integer, ByVal Duur As Integer, ByVal NotitieAlgemeen As String, ByVal NotitieMonteur As String) As ReturnValue
        m_AfspraakID = AfspraakID
        m_Datum = Datum
        m_Werkordernummer = Werkordernummer
        m_MonteurID = MonteurID
        m_Duur = Duur
        m_NotitieAlgemeen = NotitieAlgemeen
        m_NotitieMonteur = NotitieMonteur
        ' The result is reset on every call, so reusing the form never reports a save from an
        ' earlier showing.
        m_Return.AfspraakID = -1
        m_Return.AddWerkorder = False

        ' An existing appointment is looked up before the form is shown. If it is missing, the
        ' dialog never opens and the caller gets AfspraakID -1.
        If AfspraakID <> -1 AndAlso Not g_DC.UpdatePlanningAfspraak(AfspraakID, m_Afspraak) Then
            MsgBox("Afspraak " & AfspraakID & " is niet gevonden.", MsgBoxStyle.Exclamation, "Afspraak...")
            Return m_Return
        End If

        MyBase.ShowDialog(owner)

        ' The jump happens after the dialog has closed, and at that point the lock has already
        ' been released by FormClosing.
        If m_JumpToWerkorder > 0 Then RaiseEvent ShowWerkorder(m_JumpToWerkorder)
        Return m_Return
    End Function

#Region "Load"
    Private Sub frmAfspraak_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the captions are set here. Which buttons actually show is decided by SetButtons.
        FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F4, "F4 (Terug)")
        FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F5, "F5 (Verwijderen)")
        FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F6, "F6 (Zoek werkorder)")
        FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F7, "F7 (Naar werkorder)")
        FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F8, "F8 (Nieuwe werkorder)")
        FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F9, "F9 (Opslaan)")

        ' The combo boxes must be filled before NewAppointment or LoadAppointment run, because
        ' SelectValue needs their rows to find an ID.
        FillMonteurs()
        FillActiviteiten()

        If m_AfspraakID = -1 Then
            NewAppointment()
        Else
            LoadAppointment()
        End If
        ' Runs last, because it reads the loaded work order number and m_ReadOnly.
        SetButtons()
    End Sub

    Private Sub FillMonteurs()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Description", GetType(String))
        dt.Rows.Add(GeenMonteur, "(geen monteur)")
        ' When the query gives Nothing, only the "(geen monteur)" row is listed.
        Dim users As IQueryable(Of Gebruikers) = g_DC.GetGebruiker(-1, True)
        If users IsNot Nothing Then
            For Each user As Gebruikers In users
                dt.Rows.Add(CInt(user.gebr_UserId), user.gebr_Naam & " - " & user.gebr_VolledigeNaam)
            Next
        End If
        cbMonteur.DataSource = dt
        cbMonteur.DisplayMember = "Description"
        cbMonteur.ValueMember = "ID"
    End Sub

    Private Sub FillActiviteiten()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Description", GetType(String))
        dt.Rows.Add(GeenActiviteit, "(geen activiteit)")
        Dim activities As IQueryable(Of PlanningActiviteit) = g_DC.GetPlanningActiviteit()
        If activities IsNot Nothing Then
            For Each act As PlanningActiviteit In activities
                ' Absence activities get a suffix so they stand out in the list.
                dt.Rows.Add(act.pact_ActiviteitID, act.pact_Naam & If(act.pact_Absentie, " (afwezig)", ""))
            Next
        End If
        cbActiviteit.DataSource = dt
        cbActiviteit.DisplayMember = "Description"
        cbActiviteit.ValueMember = "ID"
    End Sub

    Private Sub NewAppointment()
        Text = "Nieuwe afspraak"
        StatusMode = StatusModes.Muteerbaar_Modus
        StatusText = "Een nieuwe afspraak toevoegen"
        txtDatum.Value = m_Datum.Date
        ' Both fields get the same opening value. StoreData takes only the day from txtDatum and
        ' only the time of day from txtStartTijd.
        txtStartTijd.Value = m_Datum
        ' A duration of -1 means not given. Then the configured planning duration is used, or 60
        ' minutes without a configuration row; a given duration of 30 stays 30.
        txtDuur.Value = If(m_Duur = -1, If(g_AVastGeg Is Nothing, 60, g_AVastGeg.cfg_PlanningDuur), m_Duur)
        ' A MonteurID of -1 selects the placeholder row. An ID with no row also ends up there,
        ' through SelectValue.
        SelectValue(cbMonteur, If(m_MonteurID = -1, GeenMonteur, m_MonteurID))
        SelectValue(cbActiviteit, GeenActiviteit)
        ' Any number of 0 or less, such as -1, shows as 0, which means no work order everywhere in
        ' this form.
        txtWerkorder.Value = If(m_Werkordernummer > 0, m_Werkordernummer, 0)
        txtOpmerking.Value = m_NotitieAlgemeen
        txtOpmerkingMonteur.Value = m_NotitieMonteur
        ' By default the recurrence runs from the appointment day to one month later, and it is
        ' switched off.
        dhsHerhaling.StartDate = m_Datum.Date
        dhsHerhaling.EndDate = m_Datum.Date.AddMonths(1)
        dhsHerhaling.Reocurring = False
        ShowWerkorderInfo()
    End Sub

    Private Sub LoadAppointment()
        Text = "Afspraak " & m_AfspraakID
        Dim users As IQueryable(Of PlanningGebruiker) = g_DC.GetPlanningGebruiker(m_AfspraakID)
        ' Only the first planning user row is shown and edited in this dialog.
        If users IsNot Nothing Then m_Gebruiker = users.First
        ' An ID of 0 means no rule; StoreData writes 0 when the appointment does not repeat.
        If m_Afspraak.pa_HerhalingID > 0 Then
            Dim rules As IQueryable(Of PlanningHerhaling) = g_DC.GetPlanningHerhaling(m_Afspraak.pa_HerhalingID)
            If rules IsNot Nothing Then m_Herhaling = rules.First
        End If

        With m_Afspraak
            txtDatum.Value = .pa_StartTijd.Date
            txtStartTijd.Value = .pa_StartTijd
            txtDuur.Value = .pa_TijdsDuur
            txtWerkorder.Value = If(.pa_Werkordernr > 0, .pa_Werkordernr, 0)
            SelectValue(cbActiviteit, .pa_Activiteitnr)
            txtOpmerking.Value = .pa_Opmerking
            dhsHerhaling.StartDate = .pa_StartTijd.Date
        End With
        If m_Gebruiker IsNot Nothing Then
            SelectValue(cbMonteur, m_Gebruiker.pg_UserID)
            txtOpmerkingMonteur.Value = m_Gebruiker.pg_Opmerking
        Else
            SelectValue(cbMonteur, GeenMonteur)
            txtOpmerkingMonteur.Value = ""
        End If
        ' The fields map one to one onto RepeatSettings. FillHerhaling maps them back, so the two
        ' must change together.
        If m_Herhaling IsNot Nothing Then
            Dim rs As New A_Controls_Net.A_DatumHerhaalSelector.RepeatSettings
            With m_Herhaling
                rs.PerPeriod = .her_PerPeriode
                rs.Period = .her_Periode
                rs.OnMonday = .her_OpMaandag
                rs.OnTuesday = .her_OpDinsdag
                rs.OnWednesday = .her_OpWoensdag
                rs.OnThursday = .her_OpDonderdag
                rs.OnFriday = .her_OpVrijdag
                rs.OnSaturday = .her_OpZaterdag
                rs.OnSunday = .her_OpZondag
                rs.EveryNth = .her_IedereZoveelste
                dhsHerhaling.ReoccurenceSettings = rs
                dhsHerhaling.EndDate = .her_EindDatum
            End With
            dhsHerhaling.Reocurring = True
        Else
            dhsHerhaling.EndDate = m_Afspraak.pa_StartTijd.Date.AddMonths(1)
            dhsHerhaling.Reocurring = False
        End If
        ShowWerkorderInfo()

        ' The lock is taken only after the fields are filled. If it fails, the appointment stays
        ' visible, but both group boxes are disabled and the status shows an error.
        m_Locked = g_DC.LockPlanningAfspraak(m_AfspraakID, JalvoVio.JalvoVio.LockStatus.Lock)
        If m_Locked Then
            StatusMode = StatusModes.Muteerbaar_Modus
            StatusText = "Afspraak wijzigen"
        Else
            m_ReadOnly = True
            gbAfspraak.Enabled = False
            gbHerhaling.Enabled = False
            StatusMode = StatusModes.Error_Modus
            StatusText = "Deze afspraak is in gebruik door een andere gebruiker en kan alleen bekeken worden"
        End If
    End Sub

    ''' <summary>
    ''' When the ID has no row, SelectedIndex stays below 0 and the first row, the "(geen monteur)"
    ''' or "(geen activiteit)" placeholder, is chosen instead.
    ''' </summary>
    Private Sub SelectValue(ByVal cb As A_Controls_Net.A_ComboBox, ByVal ID As Integer)
        cb.Value = ID
        If cb.SelectedIndex < 0 Then cb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The keys on offer: delete only for a stored appointment, the work order jump only for a known
    ''' work order, a new work order only when there is none; nothing that changes data when
    ''' read-only.
    ''' </summary>
    Private Sub SetButtons()
        ' F4 is always on offer. For example, a read-only appointment with work order 1234 gets F4
        ' and F7, while a new editable appointment without a work order gets F4, F6, F8 and F9.
        Dim keys As A_Controls_Net.A_FkeysControl.at_FKeysEnum = A_Controls_Net.A_FkeysControl.at_FKeysEnum.F4
        If CurrentWerkorder() > 0 Then keys = keys Or A_Controls_Net.A_FkeysControl.at_FKeysEnum.F7
        If Not m_ReadOnly Then
            keys = keys Or A_Controls_Net.A_FkeysControl.at_FKeysEnum.F6 Or A_Controls_Net.A_FkeysControl.at_FKeysEnum.F9
            If m_AfspraakID <> -1 Then keys = keys Or A_Controls_Net.A_FkeysControl.at_FKeysEnum.F5
            If CurrentWerkorder() <= 0 Then keys = keys Or A_Controls_Net.A_FkeysControl.at_FKeysEnum.F8
        End If
        FKeysControl.CustomButtons = keys
    End Sub
#End Region

#Region "F-keys"
    Public Sub frmAfspraak_FKeyPressed(ByVal Button As A_Controls_Net.A_FkeysControl.at_FKeysEnum, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.FKeyPressed
        ' Each case repeats the conditions of SetButtons, so a key whose button is hidden does
        ' nothing.
        Select Case Button
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F4
                Me.Close()
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F5
                If Not m_ReadOnly AndAlso m_AfspraakID <> -1 Then DeleteAppointment()
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F6
                If Not m_ReadOnly Then FindWerkorder()
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F7
                If CurrentWerkorder() > 0 Then
                    ' F7 closes the dialog without saving. The jump itself is raised by
                    ' ShowDialog.
                    m_JumpToWerkorder = CurrentWerkorder()
                    Me.Close()
                End If
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F8
                ' StoreData runs before AddWerkorder is set, so the caller is asked for a new work
                ' order only when m_Return already holds the saved ID.
                If Not m_ReadOnly AndAlso CurrentWerkorder() <= 0 AndAlso StoreData() Then
                    m_Return.AddWerkorder = True
                    Me.Close()
                End If
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F9
                If Not m_ReadOnly AndAlso StoreData() Then Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Every way of closing passes through here, including F4, F7, F8, F9 and the window's close
    ''' box, so the lock is always released.
    ''' </summary>
    Private Sub frmAfspraak_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If m_Locked Then
            g_DC.LockPlanningAfspraak(m_AfspraakID, JalvoVio.JalvoVio.LockStatus.Unlock)
            m_Locked = False
        End If
    End Sub
#End Region

#Region "Work order"
    Private Function CurrentWerkorder() As Integer
        Return CInt(g_GF.EigenVal(txtWerkorder.Value))
    End Function

    ''' <summary>
    ''' Shows vehicle and customer of the work order number; returns False for a number that is not
    ''' a work order of this branch (0, no work order, is fine).
    ''' </summary>
    Private Function ShowWerkorderInfo() As Boolean
        ' The label is cleared first, so an empty or unknown number never leaves information from
        ' an earlier work order on screen.
        Dim nr As Integer = CurrentWerkorder()
        lblWerkorderInfo.Value = ""
        If nr <= 0 Then Return True
        Dim woh As WerkOrderHeader = g_DC.CheckWerkorder(nr)
        If woh Is Nothing Then
            txtWerkorder.FieldContainsError = True
            StatusMode = StatusModes.Error_Modus
            StatusText = "Werkorder " & nr & " bestaat niet"
            Return False
        End If
        txtWerkorder.FieldContainsError = False
        ' Each '@' takes one character of the licence plate, so "AB12CD" shows as "AB-12-CD". A
        ' shorter plate "AB1" stops at "AB-1". Trim removes the extra space when make or type is
        ' empty.
        lblWerkorderInfo.Value = String.Format(New A_Controls_Net.IXNOTIA_FormatProvider, "{0:@@-@@-@@}", woh.woh_Kenteken) & "  " & _
            (woh.woh_Automerk & " " & woh.woh_Autotype).Trim & " - " & woh.woh_Klantnaam
        Return True
    End Function

    Private Sub txtWerkorder_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWerkorder.Validated
        ' The status is reset only for a valid number on an editable appointment; a read-only form
        ' keeps its lock message.
        If ShowWerkorderInfo() AndAlso Not m_ReadOnly Then
            StatusMode = StatusModes.Muteerbaar_Modus
            StatusText = ""
        End If
        SetButtons()
    End Sub

    Private Sub FindWerkorder()
        ' The search is limited to work orders of the branch the data context was opened for.
        ' SelectedRow stays Nothing when nothing is picked.
        Dim frmSearch1 As New JalvoVio.frmSearch(g_DC, "CConstanten")
        Dim SelectedRow As DataRow = Nothing
        frmSearch1.ShowDialog("WerkOrderHeader", _
            New String() {"woh_Ordernr", "woh_Kenteken", "woh_Klantnaam", "woh_Automerk", "woh_Autotype"}, _
            New String() {"woh_Ordernr", "woh_Kenteken", "woh_Klantnaam"}, _
            "", New String() {"woh_Filiaalnr=" & g_DC.FiliaalNummer}, SelectedRow)
        If SelectedRow IsNot Nothing Then
            txtWerkorder.Value = CInt(SelectedRow("woh_Ordernr"))
            ShowWerkorderInfo()
            SetButtons()
        End If
    End Sub
#End Region

#Region "Save / delete"
    ''' <summary>
    ''' Checks the fields, warns for an overbooked mechanic with the suggested free time, then writes
    ''' the appointment, its planning user and its recurrence rule. Returns False when nothing was
    ''' saved.
    ''' </summary>
    Private Function StoreData() As Boolean
        ' Validation runs on all child fields first, so their Validated handlers have run before
        ' their values are read.
        Me.ValidateChildren()
        ' The day of the date field plus the time of day of the time field; for example, a chosen
        ' day with 09:30 gives that day at 09:30.
        Dim startTijd As Date = g_GF.EigenCDate(txtDatum.Value).Date.Add(g_GF.EigenCDate(txtStartTijd.Value).TimeOfDay)
        Dim duur As Integer = CInt(g_GF.EigenVal(txtDuur.Value))
        Dim monteur As Integer = If(cbMonteur.Value Is Nothing, GeenMonteur, CInt(cbMonteur.Value))
        Dim activiteit As Integer = If(cbActiviteit.Value Is Nothing, GeenActiviteit, CInt(cbActiviteit.Value))
        Dim werkorder As Integer = CurrentWerkorder()

        ' The field checks come before any write, so a rejected save changes nothing in the
        ' database.
        If duur <= 0 Then
            Return ShowError("De duur moet groter dan 0 minuten zijn", txtDuur)
        End If
        If Not ShowWerkorderInfo() Then
            txtWerkorder.Focus()
            Return False
        End If

        ' The overbooking check runs only when it is switched on in the configuration and a real
        ' mechanic is chosen.
        If g_AVastGeg IsNot Nothing AndAlso g_AVastGeg.cfg_PlanningOverboekControle AndAlso monteur <> GeenMonteur Then
            Dim suggested As Date = Nothing
            If Not g_DC.CheckAvailabilityViewPlanningAfspraak(m_AfspraakID, monteur, startTijd, startTijd.AddMinutes(duur), JalvoVio.JalvoVio.TimeCheckMode.Check_Block, True, suggested) Then
                ' A suggested time left at the Date default means no free slot was found that day.
                If suggested <> Nothing Then
                    Select Case MsgBox("De monteur heeft op " & startTijd.ToString("HH:mm") & " al een afspraak." & vbNewLine & _
                                       "De eerstvolgende vrije tijd is " & suggested.ToString("HH:mm") & "." & vbNewLine & vbNewLine & _
                                       "Ja: de afspraak om " & suggested.ToString("HH:mm") & " plannen" & vbNewLine & _
                                       "Nee: toch om " & startTijd.ToString("HH:mm") & " plannen", _
                                       MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, "Overboeking...")
                        ' Yes moves the appointment to the suggested time and shows that time in
                        ' the field. No keeps the chosen time, and Cancel or closing the box stops
                        ' the save.
                        Case MsgBoxResult.Yes
                            startTijd = suggested
                            txtStartTijd.Value = startTijd
                        Case MsgBoxResult.No
                        Case Else
                            Return False
                    End Select
                Else
                    ' The default button is No, so pressing Enter does not overbook.
                    If MsgBox("De monteur heeft op " & startTijd.ToString("HH:mm") & " al een afspraak en heeft deze dag geen vrije tijd meer." & vbNewLine & _
                              "Toch opslaan?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2, "Overboeking...") <> MsgBoxResult.Yes Then
                        Return False
                    End If
                End If
            End If
        End If

        ' This must be read before the start time is overwritten further on, or DateChanged could
        ' never be raised for a moved appointment.
        Dim oldDate As Date = If(m_AfspraakID = -1, m_Datum.Date, m_Afspraak.pa_StartTijd.Date)

        ' The recurrence rule first, so the appointment can refer to it.
        Dim herhaalID As Integer = 0
        ' A new rule is added first to get its ID. An existing rule is changed in place and keeps
        ' its ID.
        If dhsHerhaling.Reocurring Then
            Dim isNew As Boolean = (m_Herhaling Is Nothing)
            If isNew Then m_Herhaling = New PlanningHerhaling
            FillHerhaling(m_Herhaling)
            If isNew Then
                herhaalID = g_DC.AddPlanningHerhaling(m_Herhaling)
                ' -1 means the rule could not be added. The appointment is then left untouched.
                If herhaalID = -1 Then Return ShowError("De herhaling kon niet opgeslagen worden", dhsHerhaling)
            Else
                herhaalID = m_Herhaling.her_HerhaalID
            End If
        End If

        If m_AfspraakID = -1 Then
            m_Afspraak = New PlanningAfspraak
            m_Afspraak.pa_Afgehandeld = 0
        End If
        With m_Afspraak
            .pa_StartTijd = startTijd
            .pa_TijdsDuur = duur
            .pa_Werkordernr = werkorder
            .pa_Activiteitnr = activiteit
            ' Appending "" turns a Nothing value into an empty string before it is stored.
            .pa_Opmerking = CStr(txtOpmerking.Value) & ""
            .pa_HerhalingID = herhaalID
        End With

        If m_AfspraakID = -1 Then
            ' From here m_AfspraakID holds the new ID, so a later save in the same dialog updates
            ' this row instead of adding another.
            m_AfspraakID = g_DC.AddPlanningAfspraak(m_Afspraak, True)
            If m_AfspraakID = -1 Then Return ShowError("De afspraak kon niet opgeslagen worden", txtDatum)
        ElseIf Not g_DC.Submit(System.Data.Linq.ConflictMode.ContinueOnConflict, True) Then
            Return ShowError("De afspraak kon niet opgeslagen worden", txtDatum)
        End If

        ' A rule that is no longer wanted goes once the appointment no longer refers to it.
        If Not dhsHerhaling.Reocurring AndAlso m_Herhaling IsNot Nothing Then
            g_DC.DelPlanningHerhaling(m_Herhaling.her_HerhaalID)
            m_Herhaling = Nothing
        End If

        ' The planning user is part of the key, so another mechanic means another row.
        Dim opmerkingMonteur As String = CStr(txtOpmerkingMonteur.Value) & ""
        ' When the mechanic changes, the old planning user row is deleted and a new one is added.
        ' With "(geen monteur)" chosen, a row with UserID 0 is still written.
        If m_Gebruiker IsNot Nothing AndAlso m_Gebruiker.pg_UserID <> monteur Then
            g_DC.DelPlanningGebruiker(m_AfspraakID, m_Gebruiker.pg_UserID)
            m_Gebruiker = Nothing
        End If
        If m_Gebruiker Is Nothing Then
            m_Gebruiker = New PlanningGebruiker
            m_Gebruiker.pg_AfspraakID = m_AfspraakID
            m_Gebruiker.pg_UserID = monteur
            m_Gebruiker.pg_Opmerking = opmerkingMonteur
            g_DC.AddPlanningGebruiker(m_Gebruiker)
        ElseIf m_Gebruiker.pg_Opmerking <> opmerkingMonteur Then
            m_Gebruiker.pg_Opmerking = opmerkingMonteur
            g_DC.Submit()
        End If

        ' The ID is reported only after every write above has succeeded.
        m_Return.AfspraakID = m_AfspraakID
        ' All rows are written; now the board redraws, and follows a moved date.
        JalvoVio.JalvoVio.RequestUpdateMessage("planningafspraak")
        If startTijd.Date <> oldDate Then RaiseEvent DateChanged(startTijd.Date)
        Return True
    End Function

    Private Sub FillHerhaling(ByVal her As PlanningHerhaling)
        Dim rs As A_Controls_Net.A_DatumHerhaalSelector.RepeatSettings = dhsHerhaling.ReoccurenceSettings
        With her
            ' PerPeriod and EveryNth must fit in a Byte (0 to 255) and Period in a Short, or the
            ' conversion throws an OverflowException.
            .her_PerPeriode = CByte(rs.PerPeriod)
            .her_Periode = CShort(rs.Period)
            .her_OpMaandag = rs.OnMonday
            .her_OpDinsdag = rs.OnTuesday
            .her_OpWoensdag = rs.OnWednesday
            .her_OpDonderdag = rs.OnThursday
            .her_OpVrijdag = rs.OnFriday
            .her_OpZaterdag = rs.OnSaturday
            .her_OpZondag = rs.OnSunday
            .her_IedereZoveelste = CByte(rs.EveryNth)
            .her_EindDatum = dhsHerhaling.EndDate
        End With
    End Sub

    ''' <summary>
    ''' Always returns False, so a caller can end with Return ShowError(...).
    ''' </summary>
    Private Function ShowError(ByVal Message As String, ByVal Control As Control) As Boolean
        StatusMode = StatusModes.Error_Modus
        StatusText = Message
        Control.Focus()
        Return False
    End Function

    ''' <summary>
    ''' After confirmation removes the appointment, its planning users and its recurrence rule.
    ''' </summary>
    Private Sub DeleteAppointment()
        ' The default button is No, so deleting needs an explicit Yes.
        If MsgBox("Weet u zeker dat u deze afspraak wilt verwijderen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Waarschuwing...") <> MsgBoxResult.Yes Then
            Return
        End If
        Dim users As IQueryable(Of PlanningGebruiker) = g_DC.GetPlanningGebruiker(m_AfspraakID)
        If users IsNot Nothing Then
            ' The user IDs are collected into a list first, so the query is not enumerated while
            ' its rows are being deleted.
            For Each userID As Integer In users.Select(Function(pg) pg.pg_UserID).ToList()
                g_DC.DelPlanningGebruiker(m_AfspraakID, userID)
            Next
        End If
        ' The rule ID is read before the appointment is deleted. The rule is removed only after
        ' that delete succeeds.
        Dim herhaalID As Integer = m_Afspraak.pa_HerhalingID
        If g_DC.DelPlanningAfspraak(m_AfspraakID) Then
            If herhaalID > 0 Then g_DC.DelPlanningHerhaling(herhaalID)
            ' The row is gone, so FormClosing must not send an unlock for it. The result reports
            ' no saved appointment.
            m_Locked = False
            m_Return.AfspraakID = -1
            Me.Close()
        Else
            ShowError("De afspraak kon niet verwijderd worden", txtDatum)
        End If
    End Sub
#End Region
End Class
