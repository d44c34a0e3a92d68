' Shows one day's planning appointments as a vertical strip of ucAppointment controls, either for
' every user or for one user, filtered by appointment kind, and passes user clicks to the host as
' events. A constructor must run first, because it stores the query object, date, filter and view
' that the Load handler then passes to FillDaystrip. FillDaystrip queries the appointments, drops
' those the filter rejects, adds one child control per remaining appointment, and grows the
' strip's height to fit them. A right-click stores the appointment ID and work order number in the
' context menu tags, and the menu item handlers read those tags back when they raise their events.
Imports JalvoVio.JalvoVio

Public Class ucDayStrip
    Private m_currentDate As Date               ' Date that has to be displayed
    Private m_UserID As Integer = -1            ' Filter on this userid, -1 = all users
    Private m_Hilite As Boolean                 ' Make title bold
    Private m_StripView As StripViews = StripViews.PerDay       ' Display appointments for one day or for one user

    Public Enum FilterCodes
        AllAppointments = 10
        WithWorkSheet = 20
        WithActivity = 30
        WithAbcence = 40
    End Enum
    ''' <summary>
    ''' Starts as AllAppointments, so nothing is filtered unless a constructor sets a code.
    ''' </summary>
    Private m_filter As FilterCodes = FilterCodes.AllAppointments

    ''' <summary>
    ''' Set only by a constructor; FillDaystrip queries appointments through it, so it must be
    ''' assigned before Load runs.
    ''' </summary>
    Private g_DC As JalvoVio.JalvoVio
    Private g_GF As New A_Controls_Net.A_GlobalFunctions
    ''' <summary>
    ''' First AVastGeg record, or Nothing when there is none; btnAdd_Click reads the planning start
    ''' time from it.
    ''' </summary>
    Dim g_AVastgeg As JalvoVio.dbAutofin.Data.AVastGeg

    Public Enum StripViews
        PerDay
        PerUser
    End Enum

    Public Enum RightClickActions
        Delete
        Add
        Worksheet
    End Enum

    ''' <summary>
    ''' In the PerDay view, UserID is -1; btnAdd_Click works out the Date argument.
    ''' </summary>
    Public Event AppointmentAdd(ByVal [Date] As Date, ByVal UserID As Integer, ByVal StripView As StripViews)
    Public Event AppointmentSelected(ByVal AfspraakID As Integer, ByVal [Date] As Date)
    Public Event DaySelected(ByVal Day As Date)
    ''' <summary>
    ''' WerkorderID comes from TSMIWerkorder.Tag, which holds the Tag of the most recently
    ''' right-clicked appointment, or -1 for an activity.
    ''' </summary>
    Public Event RightClickAction(ByVal AfspraakID As Integer, ByVal WerkorderID As Integer, ByVal RightClickAction As RightClickActions)

    ''' <summary>
    ''' Setting this after Load does not refill the strip, because only the Load handler calls
    ''' FillDaystrip.
    ''' </summary>
    Public Property currentDate() As DateTime
        Get
            Return m_currentDate
        End Get
        Set(ByVal value As DateTime)
            m_currentDate = value
        End Set
    End Property

    Public Property UserID() As Integer
        Get
            Return m_UserID
        End Get
        Set(ByVal value As Integer)
            m_UserID = value
        End Set
    End Property

    ''' <summary>
    ''' The setter capitalises only the first character, so "maandag 3" becomes "Maandag 3". An
    ''' empty string or Nothing is stored unchanged, which avoids calling Chars(0) on an empty
    ''' string.
    ''' </summary>
    Public Property Title() As String
        Get
            Return Me.gbDag.Text
        End Get
        Set(ByVal value As String)
            If value <> "" Then
                Me.gbDag.Text = value.ToUpperInvariant.Chars(0) & value.Substring(1)
            Else
                Me.gbDag.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each set builds a new Font from the current group box font and changes only the style.
    ''' </summary>
    Public Property titleBold() As Boolean
        Get
            Return m_Hilite
        End Get
        Set(ByVal value As Boolean)
            m_Hilite = value
            If m_Hilite = True Then
                gbDag.Font = New Font(gbDag.Font, FontStyle.Bold)
            Else
                gbDag.Font = New Font(gbDag.Font, FontStyle.Regular)
            End If
        End Set
    End Property

    Public Property StripView() As StripViews
        Get
            Return m_StripView
        End Get
        Set(ByVal value As StripViews)
            m_StripView = value
        End Set
    End Property

    ''' <summary>
    ''' This overload leaves m_UserID at -1, so the default PerDay view lists appointments of all
    ''' users.
    ''' </summary>
    Public Sub New(ByRef DC As JalvoVio.JalvoVio, ByVal selectedDate As Date, _
                   ByVal FilterCode As FilterCodes, _
                   Optional ByVal textBold As Boolean = False, _
                   Optional ByVal StripView As StripViews = StripViews.PerDay)
        ' Per dag alle afspraken van de dag (en geen afspraken van vorige dagen die nog niet gesloten zijn)
        ' UserID = -1 --> alle users; geen filtering op userid
        InitializeComponent()

        g_DC = DC
        g_AVastgeg = g_DC.GetAVastGeg().FirstOrDefault

        currentDate = selectedDate
        titleBold = textBold

        m_StripView = StripView
        m_filter = FilterCode
    End Sub

    ''' <summary>
    ''' This overload defaults to the PerUser view, in which Load queries only the given UserID.
    ''' </summary>
    Public Sub New(ByRef DC As JalvoVio.JalvoVio, ByVal selectedDate As Date, ByVal UserID As Integer, _
                   ByVal FilterCode As FilterCodes, _
                   Optional ByVal textBold As Boolean = False, _
                   Optional ByVal StripView As StripViews = StripViews.PerUser)
        ' Per dag alle afspraken van één specifieke monteur
        InitializeComponent()

        g_DC = DC
        g_AVastgeg = g_DC.GetAVastGeg().FirstOrDefault

        currentDate = selectedDate
        titleBold = textBold

        m_StripView = StripView
        m_UserID = UserID
        m_filter = FilterCode
    End Sub

    Private Sub ucDayStrip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' init user control --> display appointments
        Select Case m_StripView
            Case StripViews.PerDay                      ' Show all appointments from a specific date 
                ' Disable add function for old days
                If m_currentDate.Date < Now.Date Then
                    btnAdd.Enabled = False
                End If
                FillDaystrip(m_currentDate, -1)
            Case StripViews.PerUser                      ' Show all appointments of a specific day and user
                ' In the PerUser view the add button is enabled for every date, past dates
                ' included.
                btnAdd.Enabled = True
                FillDaystrip(m_currentDate, m_UserID)
        End Select
    End Sub

    Private Sub FillDaystrip(ByVal Day As Date, Optional ByVal UserID As Integer = -1)
        Dim arrAppointments As IEnumerable(Of JalvoVio.dbAutofin.Data.View_PlanningAfspraak)
        Dim selectedAppointment As ucAppointment
        Dim AantalAfspraken As Integer = 0
        ' Starts with the control's height outside the flow panel plus 2, and each added
        ' appointment adds its own height. For example, a 200 high control with a 150 high panel
        ' starts at 52, and two 40 high appointments bring it to 132.
        Dim NewHeight As Integer = (Me.Height - flpAfspraken.Height) + 2       ' margin top en bottom = 1

        ' Jan. 2013 - aanpassing wegens filteren met autofin
        If UserID <> -1 Then
            arrAppointments = g_DC.GetViewPlanningAfspraak(Day, UserID, True)
        Else
            arrAppointments = g_DC.GetViewPlanningAfspraak(Day, True)
        End If

        Dim totaalAantalMinuten As Integer = 0
        If Not arrAppointments Is Nothing Then
            For Each dv As JalvoVio.dbAutofin.Data.View_PlanningAfspraak In arrAppointments
                ' WithAbcence keeps only absences, WithActivity keeps only non-absence rows whose
                ' ActiviteitID is above 0, and WithWorkSheet keeps only rows whose Werkordernr is
                ' above 0. Any rejected row is skipped before it is counted or displayed.
                Select Case Me.m_filter
                    Case FilterCodes.WithAbcence
                        If dv.vpa_ActiviteitAbsentie = True Then
                            ' continue
                        Else
                            Continue For
                        End If
                    Case FilterCodes.WithActivity
                        If dv.vpa_ActiviteitID > 0 AndAlso dv.vpa_ActiviteitAbsentie = False Then
                            ' Continue
                        Else
                            Continue For
                        End If
                    Case FilterCodes.WithWorkSheet
                        If dv.vpa_Werkordernr > 0 Then
                            ' continue
                        Else
                            Continue For
                        End If
                    Case FilterCodes.AllAppointments
                        ' continue
                End Select

                AantalAfspraken += 1

                selectedAppointment = New ucAppointment(g_GF.ARGBStringToColor(dv.vpa_MonteurKleurCode))
                selectedAppointment.Width = Me.flpAfspraken.Width

                ' Any ActiviteitID of 0 or more is shown as an activity, and only negative IDs
                ' take the vehicle and customer layout.
                If dv.vpa_ActiviteitID > -1 Then
                    selectedAppointment.Titel = dv.vpa_ActiviteitNaam
                    selectedAppointment.OpmerkingTitel = dv.vpa_MonteurNaam & " - " & dv.vpa_ActiviteitNaam
                    selectedAppointment.LabelBoven = dv.vpa_MonteurNaam   ' user
                    selectedAppointment.LabelOnder = dv.vpa_ActiviteitOmschrijving ' activteit desc.

                    ' A Tag of -1 means there is no work order; Afspraak_MouseClick disables the
                    ' work order menu item unless the Tag is above 0.
                    selectedAppointment.Tag = -1   ' Werkordernummer
                    selectedAppointment.Opmerking = dv.vpa_OpmerkingAlgemeen & vbNewLine & vbNewLine & dv.vpa_OpmerkingMonteur
                Else
                    ' No activity, show worksheet
                    selectedAppointment.Titel = String.Format(New A_Controls_Net.IXNOTIA_FormatProvider, "{0:@@-@@-@@}", dv.vpa_Kenteken)
                    selectedAppointment.OpmerkingTitel = dv.vpa_MonteurNaam & " - " & String.Format(New A_Controls_Net.IXNOTIA_FormatProvider, "{0:@@-@@-@@}", dv.vpa_Kenteken)
                    selectedAppointment.LabelBoven = dv.vpa_Klantnaam
                    selectedAppointment.LabelOnder = dv.vpa_Automerk.ToLowerInvariant & " " & dv.vpa_Autotype.ToLowerInvariant & " " & dv.vpa_AutoKleur.ToLowerInvariant

                    selectedAppointment.Tag = dv.vpa_Werkordernr
                    selectedAppointment.Opmerking = dv.vpa_OpmerkingAlgemeen & vbNewLine & vbNewLine & dv.vpa_OpmerkingMonteur
                End If

                selectedAppointment.StartTijd = dv.vpa_StartTijd
                ' The end time is the start plus the duration in minutes, so 09:00 with 45 minutes
                ' gives 09:45.
                selectedAppointment.EindTijd = dv.vpa_StartTijd.AddMinutes(dv.vpa_Tijdsduur)
                totaalAantalMinuten = totaalAantalMinuten + dv.vpa_Tijdsduur
                selectedAppointment.AfspraakID = dv.vpa_AfspraakID

                ' Every appointment control shares one handler, which finds the clicked
                ' appointment through sender.
                AddHandler selectedAppointment.MouseClick, AddressOf Afspraak_MouseClick

                NewHeight = NewHeight + selectedAppointment.Height
                ' The strip grows with each appointment, so the flow panel can show every child
                ' without scrolling.
                Me.Height = NewHeight
                flpAfspraken.Controls.Add(selectedAppointment)
            Next

            ' If the query returned rows but the filter rejected all of them, the result is shown
            ' as "Geen" and "-", just as when no rows came back at all.
            If AantalAfspraken > 0 Then
                lblAantalAfspraken.Text = AantalAfspraken.ToString
                ' The sum is shown as hours and minutes, e.g. 150 minutes gives "02:30" and 1500
                ' minutes "25:00".
                lblUren.Text = String.Format("{0:00}:{1:00}", totaalAantalMinuten \ 60, totaalAantalMinuten Mod 60)
            Else
                lblAantalAfspraken.Text = "Geen"
                lblUren.Text = "-"
            End If
        Else
            lblAantalAfspraken.Text = "Geen"
            lblUren.Text = "-"
        End If
    End Sub


    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Add new appointment
        ' - open form
        ' set Date
        RaiseEvent AppointmentAdd(If(m_currentDate.Date = Now.Date, m_currentDate.Date.Add(Now.TimeOfDay), m_currentDate.Date.AddHours(g_AVastgeg.cfg_PlanningStartTijd.Hour).AddMinutes(g_AVastgeg.cfg_PlanningStartTijd.Minute)), m_UserID, m_StripView)
    End Sub

    ''' <summary>
    ''' A right-click stores the IDs in the menu tags for the menu item handlers and opens the menu,
    ''' while every other button raises AppointmentSelected directly.
    ''' </summary>
    Private Sub Afspraak_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Open appointment
        Dim selectedAppointment As ucAppointment = CType(sender, ucAppointment)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Only appointments with a positive work order number can use the work order item.
            TSMIWerkorder.Enabled = If(selectedAppointment.Tag > 0, True, False)
            TSMIWerkorder.Tag = selectedAppointment.Tag
            ContextMenuStrip.Tag = selectedAppointment.AfspraakID
            ContextMenuStrip.Show(sender, e.Location)
        Else
            RaiseEvent AppointmentSelected(selectedAppointment.AfspraakID, m_currentDate)
        End If
        selectedAppointment = Nothing
    End Sub

    ''' <summary>
    ''' Only the PerDay view reports its date; the PerUser view raises Date.MinValue instead.
    ''' </summary>
    Private Sub gbDag_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gbDag.MouseClick
        If m_StripView = StripViews.PerDay Then
            RaiseEvent DaySelected(m_currentDate.Date)
        Else
            RaiseEvent DaySelected(Date.MinValue)
        End If
    End Sub

    Private Sub TSMIOpenen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIOpenen.Click
        ContextMenuStrip.Hide()
        ' ContextMenuStrip.Tag holds the AfspraakID that Afspraak_MouseClick stored at the last
        ' right-click.
        RaiseEvent AppointmentSelected(ContextMenuStrip.Tag, m_currentDate)
    End Sub

    Private Sub TSMIVerwijderen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIVerwijderen.Click
        ContextMenuStrip.Hide()
        ' Both IDs come from the tags that the last right-click set.
        RaiseEvent RightClickAction(ContextMenuStrip.Tag, TSMIWerkorder.Tag, RightClickActions.Delete)
    End Sub


    Private Sub TSMIWerkorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIWerkorder.Click
        ContextMenuStrip.Hide()
        ' This item can only be clicked when the appointment's work order number is above 0,
        ' because the right-click handler disables it otherwise.
        RaiseEvent RightClickAction(ContextMenuStrip.Tag, TSMIWerkorder.Tag, RightClickActions.Worksheet)
    End Sub
End Class
