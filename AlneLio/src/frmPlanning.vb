' Shows a planning board of ucDayStrip columns in the flpDagen panel and opens the frmAfspraak
' dialog from them. The period combo, the start-date picker, the filter combo, panel resizing and
' change notifications from g_DC all lead to CreateColumns. CreateColumns replaces the strips with
' either one strip per day, starting from the Monday of the picked week, or one general strip plus
' one strip per user for the picked date. m_ControlReady stays False until Load finishes and
' during each rebuild, and m_PreventColumnUpdate holds rebuilds back while DaySelected changes
' several controls. Each dialog path saves the picker date, shows frmAfspraak modally, raises
' AddWerkorder when asked, disposes the dialog and restores the picker.
Imports JalvoVio.dbAutofin.Data
Imports JalvoVio

Public Class frmPlanning

    ''' <summary>
    ''' The Type value of the selected period row. CreateColumns builds day strips for 1 and user
    ''' strips for 3, and the month buttons step by one day when it is 3.
    ''' </summary>
    Private m_selectedPeriod As Integer = 1
    ''' <summary>
    ''' Period ID read from the first configuration row in Load. F12 and DaySelected use it to
    ''' return to the default view.
    ''' </summary>
    Private m_defaultPeriod As Integer
    ''' <summary>
    ''' The Amount value of the selected period row. In the per-day view it is the number of
    ''' consecutive day strips.
    ''' </summary>
    Private m_selectedAmount As Integer = 5
    Private m_lastControlWidth As Integer
    ''' <summary>
    ''' Stays False until Load has bound both combos, so control events raised during setup do not
    ''' build strips. CreateColumns also clears it while rebuilding, so a nested call made in that
    ''' time does nothing.
    ''' </summary>
    Private m_ControlReady As Boolean = False
    ''' <summary>
    ''' Set only while ucDayStrip_DaySelected changes the combo and the picker, so their change
    ''' events do not rebuild before the single rebuild at the end.
    ''' </summary>
    Private m_PreventColumnUpdate As Boolean = False
    ''' <summary>
    ''' Passed to every new strip. It changes only when the filter combo yields a string value.
    ''' </summary>
    Private m_filter As ucDayStrip.FilterCodes = ucDayStrip.FilterCodes.AllAppointments

    ''' <summary>
    ''' Declared WithEvents so the TableChanged and UpdateRequest handlers below are attached to the
    ''' object passed to the constructor.
    ''' </summary>
    Private WithEvents g_DC As JalvoVio.JalvoVio
    Private g_GF As New A_Controls_Net.A_GlobalFunctions
    ''' <summary>
    ''' First configuration row, read once in the constructor. AddAppointment takes the planning
    ''' start time from it.
    ''' </summary>
    Private g_AVastGeg As AVastGeg

    ''' <summary>
    ''' Raised from the right-click Worksheet action and relayed from the appointment dialog, for
    ''' the host to open a work order.
    ''' </summary>
    Public Event ShowWerkorder(ByVal WerkorderNummer As Integer)
    ''' <summary>
    ''' Raised after an appointment dialog closes with AddWerkorder set and an appointment ID other
    ''' than -1.
    ''' </summary>
    Public Event AddWerkorder(ByVal AfspraakID As Integer)

#Region "Form control"
    ''' <summary>
    ''' Rebuilds the strips with the current period, amount, picker date and filter.
    ''' </summary>
    Public Sub RedrawColumns()
        CreateColumns(m_selectedPeriod, m_selectedAmount, Me.dtpBegindatumPeriode.Value, m_filter)
    End Sub

    ''' <summary>
    ''' Opens the dialog for a new appointment. Optional values of -1 or "" are passed through
    ''' unchanged to frmAfspraak.ShowDialog.
    ''' </summary>
    Public Sub AddAppointment(ByVal Datum As Date, Optional ByVal Werkordernummer As Integer = -1, Optional ByVal MonteurID As Integer = -1, Optional ByVal Duur As Integer = -1, Optional ByVal NotitieAlgemeen As String = "", Optional ByVal NotitieMonteur As String = "")

        Dim frmAfspraak As frmAfspraak = New frmAfspraak(g_DC)
        AddHandler frmAfspraak.ShowWerkorder, AddressOf Me.frmAfspraak_ShowWerkorder
        AddHandler frmAfspraak.DateChanged, AddressOf Me.frmAfspraak_DateChanged

        'Handle if now is selected
        If Datum.Date = Now.Date Then
            ' For today the proposed start is the current time plus 30 minutes. For example, 10:15
            ' becomes 10:45.
            Datum = Datum.Date.Add(Now.TimeOfDay).AddMinutes(30)
        Else
            ' For other days the time part is dropped and the configured start hour and minute are
            ' added, so a start time of 08:00 gives that day at 08:00.
            Datum = Datum.Date.AddHours(g_AVastGeg.cfg_PlanningStartTijd.Hour).AddMinutes(g_AVastGeg.cfg_PlanningStartTijd.Minute)
        End If

        ' Saved because the dialog's DateChanged handler can move the picker while the dialog is
        ' open.
        Dim nowDate As Date = dtpBegindatumPeriode.Value.Date

        With frmAfspraak
            ' The -1 appointment ID opens the dialog for a new appointment. Only the returned
            ' structure tells whether a work order should follow.
            Dim ret As frmAfspraak.ReturnValue = .ShowDialog(Me, -1, Datum, Werkordernummer, MonteurID, Duur, NotitieAlgemeen, NotitieMonteur)
            If ret.AddWerkorder AndAlso ret.AfspraakID <> -1 Then
                RaiseEvent AddWerkorder(ret.AfspraakID)
            End If

            ' The dialog is disposed here after ShowDialog returns.
            .Dispose()
            frmAfspraak = Nothing

            ' Putting the picker back undoes any DateChanged moves. Only the date part is
            ' restored, and a change fires ValueChanged, which rebuilds the strips.
            Me.dtpBegindatumPeriode.Value = nowDate
        End With
    End Sub

    ''' <summary>
    ''' IDs of zero or less are ignored. The dialog gets Date.MinValue as its date and -1 or "" for
    ''' the other values.
    ''' </summary>
    Public Sub ShowAppointment(ByVal AfspraakID As Integer)
        If AfspraakID > 0 Then
            Dim frmAfspraak As frmAfspraak = New frmAfspraak(g_DC)
            AddHandler frmAfspraak.ShowWerkorder, AddressOf Me.frmAfspraak_ShowWerkorder
            AddHandler frmAfspraak.DateChanged, AddressOf Me.frmAfspraak_DateChanged

            Dim nowDate As Date = dtpBegindatumPeriode.Value.Date

            With frmAfspraak
                Dim ret As frmAfspraak.ReturnValue = .ShowDialog(Me, AfspraakID, Date.MinValue, -1, -1, -1, "", "")
                If ret.AddWerkorder AndAlso ret.AfspraakID <> -1 Then
                    RaiseEvent AddWerkorder(ret.AfspraakID)
                End If

                .Dispose()
                frmAfspraak = Nothing

                Me.dtpBegindatumPeriode.Value = nowDate
            End With
        End If
    End Sub

    ''' <summary>
    ''' One handler for all navigation buttons. Every change to the picker fires ValueChanged, which
    ''' rebuilds the strips for the new date.
    ''' </summary>
    Private Sub btnNavigate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWeekTerug.Click, btnWeekVooruit.Click, _
                                                                                btnMaandTerug.Click, btnMaandVooruit.Click, _
                                                                                btnVandaag.Click
        If sender Is btnWeekTerug Then
            dtpBegindatumPeriode.Value = DateAdd(DateInterval.Day, -7, dtpBegindatumPeriode.Value)
        ElseIf sender Is btnWeekVooruit Then
            dtpBegindatumPeriode.Value = DateAdd(DateInterval.Day, 7, dtpBegindatumPeriode.Value)
        ElseIf sender Is btnMaandTerug Then
            ' With period Type 3 the month buttons move one day. Otherwise DateAdd moves one
            ' calendar month and clamps the day, so the 31st of a month followed by a 30-day month
            ' lands on the 30th.
            If m_selectedPeriod = 3 Then
                dtpBegindatumPeriode.Value = DateAdd(DateInterval.Day, -1, dtpBegindatumPeriode.Value)
            Else
                dtpBegindatumPeriode.Value = DateAdd(DateInterval.Month, -1, dtpBegindatumPeriode.Value)
            End If
        ElseIf sender Is btnMaandVooruit Then
            If m_selectedPeriod = 3 Then
                dtpBegindatumPeriode.Value = DateAdd(DateInterval.Day, 1, dtpBegindatumPeriode.Value)
            Else
                dtpBegindatumPeriode.Value = DateAdd(DateInterval.Month, 1, dtpBegindatumPeriode.Value)
            End If
        ElseIf sender Is btnVandaag Then
            ' Today has no time part. Day strips compare dates only, so the today flag is still
            ' found.
            dtpBegindatumPeriode.Value = Today
        End If
    End Sub

    ''' <summary>
    ''' F4 closes the form, F6 searches, F8 adds an appointment at the current time and F12 switches
    ''' the period combo.
    ''' </summary>
    Public Sub frmPlanning_FKeyPressed(ByVal Button As A_Controls_Net.A_FkeysControl.at_FKeysEnum, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.FKeyPressed
        Select Case Button
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F4_BEINDIG
                Me.Close()
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F6
                Call Me.FindAppointment()
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F8_TOEVOEGEN
                Me.AddAppointment(Now)
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F12
                ' F12 switches between period ID 4 and the configured default. Setting
                ' SelectedValue raises SelectedIndexChanged, which applies the period and
                ' rebuilds.
                If Me.cbPeriode.SelectedValue <> 4 Then
                    Me.cbPeriode.SelectedValue = 4
                Else
                    Me.cbPeriode.SelectedValue = m_defaultPeriod
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Order matters here: the combos and the picker are filled while m_ControlReady is still
    ''' False, so only the final CreateColumns call builds strips.
    ''' </summary>
    Private Sub frmPlanning_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.StatusMode = StatusModes.Edit
        Me.FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F8_TOEVOEGEN, "F8 (Toevoegen)")
        Me.FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F12, "F12 (Week/Dag)")
        Me.FKeysControl.CustomButtons = A_Controls_Net.A_FkeysControl.at_FKeysEnum.F4_BEINDIG Or _
                    A_Controls_Net.A_FkeysControl.at_FKeysEnum.F6 Or _
                    A_Controls_Net.A_FkeysControl.at_FKeysEnum.F8_TOEVOEGEN Or _
                    A_Controls_Net.A_FkeysControl.at_FKeysEnum.F12

        ' Enables the filter combo after binding. Its change handler checks Enabled, so changes
        ' made before this are not applied.
        PopulateAppointmentFilter()

        ' Sets the application culture to Dutch before the picker is filled, which affects how
        ' dates are formatted from here on.
        Application.CurrentCulture = New System.Globalization.CultureInfo("nl-NL")
        dtpBegindatumPeriode.Value = Now

        ' Uses First, so this call fails if there is no configuration row.
        m_defaultPeriod = g_DC.GetAVastGeg().First.cfg_PlanningPeriode
        PopulatePeriodes(m_defaultPeriod)

        ' Rebuilds are allowed only from here on.
        m_ControlReady = True
        CreateColumns(m_selectedPeriod, m_selectedAmount, dtpBegindatumPeriode.Value, m_filter)
    End Sub

    ''' <summary>
    ''' Binds the period list from the embedded Periodes.xml resource. Each row supplies
    ''' Description, ID, Type and Amount.
    ''' </summary>
    Private Sub PopulatePeriodes(ByVal SelectedID As Integer)
        Dim ds As New DataSet
        ' The XML is read into a DataSet and its first table is bound.
        Call g_GF.GetXMLfromResource(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("AlneLio.Periodes.xml"), ds)
        Me.cbPeriode.DataSource = ds.Tables(0)
        Me.cbPeriode.DisplayMember = "Description"
        Me.cbPeriode.ValueMember = "ID"
        Me.cbPeriode.SelectedValue = SelectedID
        ' If SelectedID is not in the list, SelectedIndex stays -1 and ID 10 is selected instead.
        If Me.cbPeriode.SelectedIndex < 0 Then Me.cbPeriode.SelectedValue = 10
        ' Copied here directly because SelectPeriod skips its work while the combo is still
        ' disabled.
        Me.m_selectedPeriod = Me.cbPeriode.SelectedItem("Type")
        Me.m_selectedAmount = Me.cbPeriode.SelectedItem("Amount")
        ' Enabling the combo comes last, so that SelectPeriod reacts only to later selections.
        Me.cbPeriode.Enabled = True
    End Sub

    Private Sub PopulateAppointmentFilter()
        Dim ds As New DataSet
        Call g_GF.GetXMLfromResource(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("AlneLio.AfspraakFilter.xml"), ds)
        Me.cbAppointmentFilter.DataSource = ds.Tables(0)
        Me.cbAppointmentFilter.DisplayMember = "Description"
        Me.cbAppointmentFilter.ValueMember = "ID"
        Me.cbAppointmentFilter.Enabled = True
    End Sub

    Private Sub cbPeriode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPeriode.SelectedIndexChanged
        SelectPeriod()
    End Sub

    ''' <summary>
    ''' Reads Type and Amount from the selected row, relabels the month buttons and rebuilds. It
    ''' does nothing while the combo is disabled, but it still updates the fields when CreateColumns
    ''' is blocked by m_PreventColumnUpdate.
    ''' </summary>
    Private Sub SelectPeriod()
        If cbPeriode.Enabled Then
            m_selectedPeriod = cbPeriode.SelectedItem("Type")
            m_selectedAmount = cbPeriode.SelectedItem("Amount")
            Select Case m_selectedPeriod
                Case 3
                    btnMaandTerug.Text = "<< Dag"
                    btnMaandVooruit.Text = "Dag >>"
                Case Else
                    btnMaandTerug.Text = "<< Maand"
                    btnMaandVooruit.Text = "Maand >>"
            End Select
            Call CreateColumns(m_selectedPeriod, m_selectedAmount, dtpBegindatumPeriode.Value, m_filter)
        End If
    End Sub

    ''' <summary>
    ''' Replaces all strips in flpDagen. Period 1 gives Amount day strips from the Monday of
    ''' selectedDate's week, and period 3 gives a general strip plus one per user for selectedDate.
    ''' Other periods leave the panel empty.
    ''' </summary>
    Private Sub CreateColumns(ByVal Period As Integer, ByVal Amount As Integer, ByVal selectedDate As Date, ByVal Filter As ucDayStrip.FilterCodes)
        If Not m_PreventColumnUpdate AndAlso m_ControlReady Then
            ' Cleared for the whole rebuild, so SizeChanged or picker events raised by the changes
            ' below cannot start a second rebuild.
            m_ControlReady = False
            ' Base strip height is the panel height minus vertical padding, minus 24 more. For
            ' example, a height of 600 with padding 5 and 5 gives 566.
            Dim colHeight As Integer = Me.flpDagen.Height - Me.flpDagen.Padding.Bottom - Me.flpDagen.Padding.Top - 4 - 20

            Dim startOfWeek As Date = FindStartofWeek(selectedDate)

            ' The old strips are disposed, so their window handles and tiles go with them.
            Dim oldStrips As Control() = Me.flpDagen.Controls.Cast(Of Control)().ToArray()
            Me.flpDagen.Controls.Clear()
            For Each oldStrip As Control In oldStrips
                oldStrip.Dispose()
            Next

            Select Case Period
                Case 1
                    For counter As Integer = 1 To Amount
                        ' The last argument before the view marks the strip whose date is today.
                        ' Only dates are compared, so the time part is ignored.
                        Dim userControl As ucDayStrip = New ucDayStrip(g_DC, startOfWeek, Filter, (startOfWeek.Date = Now.Date), ucDayStrip.StripViews.PerDay)

                        userControl.Title = startOfWeek.ToString("dddd dd-MM", New System.Globalization.CultureInfo("nl-NL"))

                        'Hook to user control events
                        AddHandler userControl.AppointmentAdd, AddressOf Me.ucDayStrip_AppointmentAdd
                        AddHandler userControl.AppointmentSelected, AddressOf Me.ucDayStrip_AppointmentSelected
                        AddHandler userControl.DaySelected, AddressOf Me.ucDayStrip_DaySelected
                        AddHandler userControl.RightClickAction, AddressOf Me.ucDayStrip_RightClickAction


                        ' The width per column is the inner width divided by Amount, minus the
                        ' strip margins, 0.5 and 20/Amount. For example, 1000 / 5 - 3 - 3 - 0.5 -
                        ' 4 = 189.5, which rounds to 190 when stored in the Integer. A width below
                        ' the strip's current width leaves the strip unchanged.
                        Dim colWidth As Integer = (Me.flpDagen.Width - Me.flpDagen.Padding.Left - Me.flpDagen.Padding.Right) / Amount - userControl.Margin.Left - userControl.Margin.Right - 0.5 - (20 / Amount)
                        If colWidth < userControl.Width Then
                            colWidth = userControl.Width
                        Else
                            userControl.Width = colWidth
                        End If
                        Me.flpDagen.Controls.Add(userControl)

                        'Fix flowlayout panel height
                        If userControl.Height - userControl.Margin.Top - userControl.Margin.Bottom - Me.flpDagen.Padding.Bottom - Me.flpDagen.Padding.Top > colHeight Then colHeight = userControl.Height - userControl.Margin.Top - userControl.Margin.Bottom - Me.flpDagen.Padding.Bottom - Me.flpDagen.Padding.Top

                        ' Each pass moves one day forward, so with Amount 5 the strips run from
                        ' Monday to Friday.
                        startOfWeek = DateAdd(DateInterval.Day, 1, startOfWeek)
                    Next
                Case 2 'Current Week

                Case 3 'Filiaalgebonden

                    ' Amount is ByVal, so replacing it with the user count + 1 changes only this
                    ' rebuild's width sum and leaves m_selectedAmount unchanged. For example, 4
                    ' users give 5 columns.
                    Dim gebruikersDt As IQueryable(Of dbAutofin.Data.Gebruikers) = g_DC.GetGebruiker()
                    Amount = gebruikersDt.Count + 1

                    ' The general strip uses user ID 0 and is always marked as current, like the
                    ' user strips.
                    Dim userAlgemeen As ucDayStrip = New ucDayStrip(g_DC, selectedDate, 0, Filter, True, ucDayStrip.StripViews.PerUser)
                    userAlgemeen.Title = "Algemeen"

                    'Hook to user control events
                    AddHandler userAlgemeen.AppointmentAdd, AddressOf Me.ucDayStrip_AppointmentAdd
                    AddHandler userAlgemeen.AppointmentSelected, AddressOf Me.ucDayStrip_AppointmentSelected
                    AddHandler userAlgemeen.DaySelected, AddressOf Me.ucDayStrip_DaySelected
                    AddHandler userAlgemeen.RightClickAction, AddressOf Me.ucDayStrip_RightClickAction

                    Dim colWidth As Integer = (Me.flpDagen.Width - Me.flpDagen.Padding.Left - Me.flpDagen.Padding.Right) / Amount - userAlgemeen.Margin.Left - userAlgemeen.Margin.Right - 0.5 - (20 / Amount)
                    If colWidth < userAlgemeen.Width Then
                        colWidth = userAlgemeen.Width
                    Else
                        userAlgemeen.Width = colWidth
                    End If
                    Me.flpDagen.Controls.Add(userAlgemeen)

                    'Fix flowlayout panel height
                    If userAlgemeen.Height - userAlgemeen.Margin.Top - userAlgemeen.Margin.Bottom - Me.flpDagen.Padding.Bottom - Me.flpDagen.Padding.Top > colHeight Then colHeight = userAlgemeen.Height - userAlgemeen.Margin.Top - userAlgemeen.Margin.Bottom - Me.flpDagen.Padding.Bottom - Me.flpDagen.Padding.Top

                    ' One strip per user, titled with the user's name, all for the same
                    ' selectedDate rather than the start of the week.
                    For Each gebruiker As Gebruikers In gebruikersDt
                        Dim userControl As ucDayStrip = New ucDayStrip(g_DC, selectedDate, gebruiker.gebr_UserId, Filter, True, ucDayStrip.StripViews.PerUser)

                        userControl.Title = gebruiker.gebr_Naam

                        'Hook to user control events
                        AddHandler userControl.AppointmentAdd, AddressOf Me.ucDayStrip_AppointmentAdd
                        AddHandler userControl.AppointmentSelected, AddressOf Me.ucDayStrip_AppointmentSelected
                        AddHandler userControl.DaySelected, AddressOf Me.ucDayStrip_DaySelected
                        AddHandler userControl.RightClickAction, AddressOf Me.ucDayStrip_RightClickAction

                        colWidth = (Me.flpDagen.Width - Me.flpDagen.Padding.Left - Me.flpDagen.Padding.Right) / Amount - userControl.Margin.Left - userControl.Margin.Right - 0.5 - (20 / Amount)
                        If colWidth < userControl.Width Then
                            colWidth = userControl.Width
                        Else
                            userControl.Width = colWidth
                        End If
                        Me.flpDagen.Controls.Add(userControl)

                        'Fix flowlayout panel height
                        If userControl.Height - userControl.Margin.Top - userControl.Margin.Bottom - Me.flpDagen.Padding.Bottom - Me.flpDagen.Padding.Top > colHeight Then colHeight = userControl.Height - userControl.Margin.Top - userControl.Margin.Bottom - Me.flpDagen.Padding.Bottom - Me.flpDagen.Padding.Top
                    Next
            End Select

            ' All strips get the same height: the base height, or the tallest strip if that is
            ' larger.
            For Each Control As Control In Me.flpDagen.Controls
                Control.Height = colHeight
            Next
            ' Only after every strip is in place are rebuilds allowed again.
            m_ControlReady = True
        End If
    End Sub

    ''' <summary>
    ''' Days go back to the Monday of their week, e.g. Wednesday (3) moves 1 - 3 = -2 days. Sunday
    ''' has DayOfWeek 0 and ends the week, so it moves back 6 days.
    ''' </summary>
    Private Function FindStartofWeek(ByVal selectedDate As Date)
        If selectedDate.DayOfWeek > DayOfWeek.Monday Then
            Return DateAdd(DateInterval.Day, DayOfWeek.Monday - selectedDate.DayOfWeek, selectedDate)
        ElseIf selectedDate.DayOfWeek = DayOfWeek.Sunday Then
            Return DateAdd(DateInterval.Day, -6, selectedDate)
        Else
            Return selectedDate
        End If
    End Function

    Private Sub dtpBegindatumPeriode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBegindatumPeriode.ValueChanged
        CreateColumns(m_selectedPeriod, m_selectedAmount, dtpBegindatumPeriode.Value, m_filter)
    End Sub

    ''' <summary>
    ''' Handles a strip's request for a new appointment. For today, 30 minutes are added to the time
    ''' the strip passed.
    ''' </summary>
    Private Sub ucDayStrip_AppointmentAdd(ByVal [Date] As Date, ByVal UserID As Integer, ByVal StripView As ucDayStrip.StripViews)
        Dim frmAfspraak As frmAfspraak = New frmAfspraak(g_DC)
        AddHandler frmAfspraak.ShowWerkorder, AddressOf Me.frmAfspraak_ShowWerkorder
        AddHandler frmAfspraak.DateChanged, AddressOf Me.frmAfspraak_DateChanged

        Dim nowDate As Date = dtpBegindatumPeriode.Value.Date

        'Handle if now is selected
        If [Date].Date = Now.Date Then
            [Date] = [Date].AddMinutes(30)
        End If

        With frmAfspraak
            ' A per-day strip does not pass its user ID, so the dialog gets no mechanic. Other
            ' views pass UserID in the mechanic position.
            If StripView = ucDayStrip.StripViews.PerDay Then
                Dim ret As frmAfspraak.ReturnValue = .ShowDialog(Me, -1, [Date], -1, -1, -1, "", "")
                If ret.AddWerkorder AndAlso ret.AfspraakID <> -1 Then
                    RaiseEvent AddWerkorder(ret.AfspraakID)
                End If
            Else
                Dim ret As frmAfspraak.ReturnValue = .ShowDialog(Me, -1, [Date], -1, UserID, -1, "", "")
                If ret.AddWerkorder AndAlso ret.AfspraakID <> -1 Then
                    RaiseEvent AddWerkorder(ret.AfspraakID)
                End If
            End If

            .Dispose()
            frmAfspraak = Nothing

            Me.dtpBegindatumPeriode.Value = nowDate
        End With
    End Sub

    ''' <summary>
    ''' Opens an existing appointment with the date the strip or the search passed, then restores
    ''' the picker like the other dialog paths.
    ''' </summary>
    Private Sub ucDayStrip_AppointmentSelected(ByVal AfspraakID As Integer, ByVal [Date] As Date)
        Dim frmAfspraak As frmAfspraak = New frmAfspraak(g_DC)
        AddHandler frmAfspraak.ShowWerkorder, AddressOf Me.frmAfspraak_ShowWerkorder
        AddHandler frmAfspraak.DateChanged, AddressOf Me.frmAfspraak_DateChanged

        Dim nowDate As Date = dtpBegindatumPeriode.Value.Date

        With frmAfspraak
            Dim ret As frmAfspraak.ReturnValue = .ShowDialog(Me, AfspraakID, [Date], -1, -1, -1, "", "")
            If ret.AddWerkorder AndAlso ret.AfspraakID <> -1 Then
                RaiseEvent AddWerkorder(ret.AfspraakID)
            End If

            .Dispose()
            frmAfspraak = Nothing

            Me.dtpBegindatumPeriode.Value = nowDate
        End With
    End Sub

    ''' <summary>
    ''' A strip asking for a day view jumps there, and an empty Day (the Date default) returns to
    ''' the default period at the current picker date. Both changes are made with rebuilds held
    ''' back, followed by one rebuild.
    ''' </summary>
    Private Sub ucDayStrip_DaySelected(ByVal Day As Date)
        m_PreventColumnUpdate = True
        If Day = Nothing Then
            Me.cbPeriode.SelectedValue = m_defaultPeriod
            Day = Me.dtpBegindatumPeriode.Value
        Else
            ' Index 0 is the first row of the period list. Its Type and Amount reach the fields
            ' through SelectPeriod before the rebuild below.
            Me.cbPeriode.SelectedIndex = 0
            Me.dtpBegindatumPeriode.Value = Day
        End If
        m_PreventColumnUpdate = False
        Me.CreateColumns(m_selectedPeriod, m_selectedAmount, Day, m_filter)
    End Sub

    ''' <summary>
    ''' Delete asks for confirmation with No as the default button and deletes only on Yes.
    ''' Worksheet forwards the work order ID. Both need an ID above zero.
    ''' </summary>
    Private Sub ucDayStrip_RightClickAction(ByVal AfspraakID As Integer, ByVal WerkorderID As Integer, ByVal RightClickAction As ucDayStrip.RightClickActions)
        Select Case RightClickAction
            Case ucDayStrip.RightClickActions.Delete
                If AfspraakID > 0 Then
                    If MsgBox("Weet u zeker dat u deze afspraak wilt verwijderen?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "Waarschuwing...") = MsgBoxResult.Yes Then
                        g_DC.DelPlanningAfspraak(AfspraakID)
                    End If
                End If
            Case ucDayStrip.RightClickActions.Worksheet
                If WerkorderID > 0 Then
                    RaiseEvent ShowWerkorder(WerkorderID)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Relays the dialog's request to the form's own event, so the host sees one source.
    ''' </summary>
    Private Sub frmAfspraak_ShowWerkorder(ByVal WerkorderNummer As Integer)
        RaiseEvent ShowWerkorder(WerkorderNummer)
    End Sub

    Private Sub frmAfspraak_AddWerkorder(ByVal AfspraakID As Integer)
        RaiseEvent AddWerkorder(AfspraakID)
    End Sub

    ''' <summary>
    ''' Moves the picker while the dialog is open. The dialog paths restore the saved date
    ''' afterwards.
    ''' </summary>
    Private Sub frmAfspraak_DateChanged(ByVal [Date] As Date)
        Me.dtpBegindatumPeriode.Value = [Date]
    End Sub
#End Region

#Region "Data change events"
    ''' <summary>
    ''' Only a change to planningafspraak rebuilds the strips. Other table names are ignored.
    ''' </summary>
    Private Sub g_DC_TableChanged(ByVal TableName As String, ByVal Table As Object) Handles g_DC.TableChanged
        Select Case TableName
            Case "planningafspraak"
                Call CreateColumns(m_selectedPeriod, m_selectedAmount, Me.dtpBegindatumPeriode.Value, m_filter)
        End Select
    End Sub

    ''' <summary>
    ''' Same rebuild as TableChanged, but started by an UpdateRequest with the planningafspraak
    ''' reference.
    ''' </summary>
    Private Sub g_DC_UpdateRequest(ByRef Reference As String) Handles g_DC.UpdateRequest
        Select Case Reference
            Case "planningafspraak"
                Call CreateColumns(m_selectedPeriod, m_selectedAmount, Me.dtpBegindatumPeriode.Value, m_filter)
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Searches view_planningafspraak, limited to the current branch number and sorted descending.
    ''' The row picked in the search dialog comes back through SelectedRow.
    ''' </summary>
    Private Sub FindAppointment()
        Dim frmSearch1 As New JalvoVio.frmSearch(g_DC, "CConstanten")
        Dim SelectedRow As DataRow = Nothing
        frmSearch1.SortColumnIndex = 2
        frmSearch1.SortDirection = System.ComponentModel.ListSortDirection.Descending
        frmSearch1.ShowDialog( _
            "view_planningafspraak", _
            New String() {"vpa_starttijd", "vpa_afspraakid", "vpa_kenteken", "vpa_klantnaam", "vpa_werkordernr", "vpa_monteurnaam"}, _
            New String() {"vpa_starttijd", "vpa_afspraakid", "vpa_kenteken", "vpa_klantnaam", "vpa_werkordernr", "vpa_opmerkingalgemeen", "vpa_monteurnaam"}, _
            "", _
            New String() {"vpa_Filiaalnr=" & g_DC.FiliaalNummer}, _
            0, System.ComponentModel.ListSortDirection.Descending, _
            SelectedRow)

        ' With no row picked nothing happens. Otherwise the picker jumps to the start time and
        ' then the appointment dialog opens.
        If SelectedRow IsNot Nothing Then
            Me.dtpBegindatumPeriode.Value = CDate(SelectedRow("vpa_starttijd"))
            Call ucDayStrip_AppointmentSelected(SelectedRow("vpa_afspraakid"), SelectedRow("vpa_starttijd"))
        End If
    End Sub

    ''' <summary>
    ''' Shows the chosen filter's description in the status text. It does nothing until
    ''' PopulateAppointmentFilter has enabled the combo.
    ''' </summary>
    Private Sub cbAppointmentFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAppointmentFilter.SelectedIndexChanged
        If cbAppointmentFilter.Enabled Then
            Me.StatusMode = StatusModes.Filter
            Me.StatusText = cbAppointmentFilter.SelectedItem("Description") + " weergeven"

            ' Only a String SelectedValue is converted to a filter code and rebuilds the strips.
            ' Any other value leaves m_filter unchanged.
            If TypeOf cbAppointmentFilter.SelectedValue Is String Then
                m_filter = CInt(cbAppointmentFilter.SelectedValue)
                CreateColumns(m_selectedPeriod, m_selectedAmount, Me.dtpBegindatumPeriode.Value, m_filter)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The designer controls must exist before the shared data object is stored and the
    ''' configuration row read. The WithEvents handlers attach when g_DC is assigned.
    ''' </summary>
    Public Sub New(ByRef DC As JalvoVio.JalvoVio)
        InitializeComponent()
        g_DC = DC
        ' FirstOrDefault leaves g_AVastGeg as Nothing when there is no configuration row.
        g_AVastGeg = g_DC.GetAVastGeg().FirstOrDefault
    End Sub

    ''' <summary>
    ''' Resizing rebuilds the strips so their widths and heights match the new panel size. Before
    ''' Load finishes, or during a rebuild, the guard in CreateColumns ignores this.
    ''' </summary>
    Private Sub flpDagen_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles flpDagen.SizeChanged
        CreateColumns(m_selectedPeriod, m_selectedAmount, dtpBegindatumPeriode.Value, m_filter)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AddAppointment(Now, 13885)
    End Sub
End Class
