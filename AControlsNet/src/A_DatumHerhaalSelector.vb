' A user control for editing a recurring-date rule, made of a start date, an end date and a
' RepeatSettings value, with one tab each for day, week, month and year rules. SetControls writes
' pr_Settings into the selected tab's inputs, and GetControls reads them back. The StartDate and
' ReoccurenceSettings getters call GetControls first, so callers get what the user has edited.
' Month and year rules keep their weekday as a single flag among the seven day booleans, and the
' two PickDay overloads convert it. In the year tab's first mode, the chosen month and day replace
' the start date and raise StartDateChanged.
Option Explicit On

Public Class A_DatumHerhaalSelector

#Region " Properties "

    ''' <summary>
    ''' PerPeriod (0) means no ordinal. First to Last are 1 to 5, the same IDs Zoveelste puts in the
    ''' combo boxes, so CInt and CType convert directly between them.
    ''' </summary>
    Public Enum EveryNths
        PerPeriod
        First
        Second
        Third
        Fourth
        Last
    End Enum

    Public Enum PerPeriods
        Dag = 1
        Week = 2
        Maand = 3
        Jaar = 4
    End Enum
    ''' <summary>
    ''' What Period means depends on PerPeriod. For day, week and month rules it is the interval,
    ''' but for a year rule with an ordinal it holds a month number from cbJaar_Maand2.
    ''' </summary>
    Public Structure RepeatSettings
        Public PerPeriod As PerPeriods
        Public Period As Integer
        Public OnMonday As Boolean
        Public OnTuesday As Boolean
        Public OnWednesday As Boolean
        Public OnThursday As Boolean
        Public OnFriday As Boolean
        Public OnSaturday As Boolean
        Public OnSunday As Boolean
        Public EveryNth As EveryNths
    End Structure

    ''' <summary>
    ''' dtMaanden is the data source of both year month combo boxes, and dtDagen of both weekday
    ''' combo boxes.
    ''' </summary>
    Dim dtMaanden As DataTable
    Dim dtDagen As DataTable
    Dim g_GF As New A_GlobalFunctions

    Private pr_Date As Date
    Private pr_EndDate As Date
    Private pr_Settings As RepeatSettings

    Public Event StartDateChanged(ByVal NewDate As Date)

    ''' <summary>
    ''' Reading this can change it: in the year tab's first mode, GetControls rebuilds pr_Date from
    ''' the month and day inputs and raises StartDateChanged during the read. The setter drops the
    ''' time part.
    ''' </summary>
    Public Property StartDate() As Date
        Get
            GetControls()
            Return pr_Date
        End Get
        Set(ByVal Value As Date)
            pr_Date = Value.Date
            SetControls()
        End Set
    End Property
    Public Property EndDate() As Date
        Get
            Return pr_EndDate
        End Get
        Set(ByVal Value As Date)
            ' Values before the picker's MinDate are raised to it before being passed on. The time
            ' part is kept here, while dtpEndDate_ValueChanged stores only the date.
            pr_EndDate = Value
            If pr_EndDate < dtpEndDate.MinDate Then pr_EndDate = dtpEndDate.MinDate
            dtpEndDate.Value = pr_EndDate
        End Set
    End Property
    Public Property Reocurring() As Boolean
        Get
            Return acb_Herhalen.Value
        End Get
        Set(ByVal Value As Boolean)
            acb_Herhalen.Value = Value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer's property grid. Like StartDate, the getter first copies the inputs
    ''' into pr_Settings.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property ReoccurenceSettings() As RepeatSettings
        Get
            GetControls()
            Return pr_Settings
        End Get
        Set(ByVal Value As RepeatSettings)
            pr_Settings = Value
            SetControls()
        End Set
    End Property


#End Region

#Region " Events "


    Private Sub acb_Herhalen_CheckStateChanged(ByVal CheckState As System.Windows.Forms.CheckState, ByVal Checked As Boolean) Handles acb_Herhalen.CheckStateChanged
        EnableControls(Checked)
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Runs from New, before any StartDate is set, so pr_Date is still the default Date and the
    ''' months are filled for year 1. Zoveelste is called once per combo box, so each gets its own
    ''' table.
    ''' </summary>
    Private Sub InitControls()
        g_GF.FillMonths(dtMaanden, pr_Date.Year)
        g_GF.FillDays(dtDagen)

        cbJaar_Maand1.DataSource = dtMaanden
        cbJaar_Maand1.ValueMember = "ID"
        cbJaar_Maand1.DisplayMember = "Description"

        cbJaar_Maand2.DataSource = dtMaanden
        cbJaar_Maand2.ValueMember = "ID"
        cbJaar_Maand2.DisplayMember = "Description"

        cbJaar_Dag.DataSource = dtDagen
        cbJaar_Dag.ValueMember = "ID"
        cbJaar_Dag.DisplayMember = "Description"

        cbJaar_Zoveelste.DataSource = Zoveelste()
        cbJaar_Zoveelste.ValueMember = "ID"
        cbJaar_Zoveelste.DisplayMember = "Description"

        cbMaand_Dag.DataSource = dtDagen
        cbMaand_Dag.ValueMember = "ID"
        cbMaand_Dag.DisplayMember = "Description"

        cbMaand_Zoveelste.DataSource = Zoveelste()
        cbMaand_Zoveelste.ValueMember = "ID"
        cbMaand_Zoveelste.DisplayMember = "Description"

        tbDag_Dagen.Value = 1
        tbJaar_Dag.Value = 1
        tbMaand_Dag.Value = 1
        tbMaand_Maanden.Value = 1
        tbMaand_Maanden2.Value = 1
        tbWeek_Weken.Value = 1
    End Sub

    ''' <summary>
    ''' Selecting a different tab here raises SelectedIndexChanged, whose handler sets PerPeriod
    ''' from the tab's Tag and calls this method again with the same period.
    ''' </summary>
    Private Sub SetControls()
        Select Case pr_Settings.PerPeriod
            Case PerPeriods.Dag
                TabControl.SelectedTab = TabPageDay
                tbDag_Dagen.Value = pr_Settings.Period
            Case PerPeriods.Week
                TabControl.SelectedTab = TabPageWeek
                tbWeek_Weken.Value = pr_Settings.Period
                cbWeek_Maandag.Value = pr_Settings.OnMonday
                cbWeek_Dinsdag.Value = pr_Settings.OnTuesday
                cbWeek_Woensdag.Value = pr_Settings.OnWednesday
                cbWeek_Donderdag.Value = pr_Settings.OnThursday
                cbWeek_Vrijdag.Value = pr_Settings.OnFriday
                cbWeek_Zaterdag.Value = pr_Settings.OnSaturday
                cbWeek_Zondag.Value = pr_Settings.OnSunday
            Case PerPeriods.Maand
                TabControl.SelectedTab = TabPageMonth
                ' The ordinal combo box has no PerPeriod row, so a month rule without an ordinal
                ' is shown, and stored back into pr_Settings, as First.
                If pr_Settings.EveryNth = EveryNths.PerPeriod Then
                    pr_Settings.EveryNth = EveryNths.First
                End If
                cbMaand_Zoveelste.Value = CInt(pr_Settings.EveryNth)
                cbMaand_Dag.Value = PickDay(pr_Settings)
                tbMaand_Maanden2.Value = pr_Settings.Period
            Case PerPeriods.Jaar
                TabControl.SelectedTab = TabPageYear
                ' PerPeriod marks a fixed yearly date, taken from pr_Date's month and day rather
                ' than from the settings.
                If pr_Settings.EveryNth = EveryNths.PerPeriod Then
                    ' ziet er uit als maand1
                    RBJaar1.Checked = True
                    RBJaar2.Checked = Not RBJaar1.Checked
                    cbJaar_Maand1.Value = pr_Date.Month
                    tbJaar_Dag.Value = pr_Date.Day
                Else
                    RBJaar2.Checked = True
                    RBJaar1.Checked = Not RBJaar2.Checked
                    cbJaar_Maand2.Value = pr_Settings.Period
                    cbJaar_Zoveelste.Value = CInt(pr_Settings.EveryNth)
                    cbJaar_Dag.Value = PickDay(pr_Settings)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only the fields belonging to the selected tab are written, and the rest keep their earlier
    ''' values. For example, the week tab leaves EveryNth as it was.
    ''' </summary>
    Private Sub GetControls()
        If TabControl.SelectedTab Is TabPageDay Then
            pr_Settings.PerPeriod = PerPeriods.Dag
            pr_Settings.Period = CInt(tbDag_Dagen.Value)
        ElseIf TabControl.SelectedTab Is TabPageWeek Then
            pr_Settings.PerPeriod = PerPeriods.Week
            pr_Settings.Period = CInt(tbWeek_Weken.Value)
            pr_Settings.OnMonday = cbWeek_Maandag.Value
            pr_Settings.OnTuesday = cbWeek_Dinsdag.Value
            pr_Settings.OnWednesday = cbWeek_Woensdag.Value
            pr_Settings.OnThursday = cbWeek_Donderdag.Value
            pr_Settings.OnFriday = cbWeek_Vrijdag.Value
            pr_Settings.OnSaturday = cbWeek_Zaterdag.Value
            pr_Settings.OnSunday = cbWeek_Zondag.Value
        ElseIf TabControl.SelectedTab Is TabPageMonth Then
            pr_Settings.PerPeriod = PerPeriods.Maand
            pr_Settings.EveryNth = CType(cbMaand_Zoveelste.SelectedValue, EveryNths)
            Call PickDay(pr_Settings, CInt(cbMaand_Dag.Value))
            pr_Settings.Period = CInt(tbMaand_Maanden2.Value)
        ElseIf TabControl.SelectedTab Is TabPageYear Then
            pr_Settings.PerPeriod = PerPeriods.Jaar
            If RBJaar1.Checked Then
                pr_Settings.EveryNth = EveryNths.PerPeriod
                ' zelfde als Maand1
                ' A day the month lacks, such as 30 February, gives the month's last day.
                Dim d As New Date(pr_Date.Year, CType(cbJaar_Maand1.Value, Integer), Math.Min(CInt(tbJaar_Dag.Value), Date.DaysInMonth(pr_Date.Year, CType(cbJaar_Maand1.Value, Integer))))
                ' Example: start date 15 March 2024, with February and day 30 entered, gives 29
                ' February 2024. That differs from pr_Date, so it becomes the new start date and
                ' the event fires. The year always comes from the old pr_Date.
                If Not d = pr_Date Then
                    pr_Date = d
                    RaiseEvent StartDateChanged(pr_Date)
                End If
            Else
                pr_Settings.EveryNth = CType(cbJaar_Zoveelste.Value, EveryNths)
                pr_Settings.Period = CInt(cbJaar_Maand2.Value)
                PickDay(pr_Settings, CInt(cbJaar_Dag.Value))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every control in GroupBox except Panel1 follows the Reocurring check box, and the end date
    ''' picker is switched along with them.
    ''' </summary>
    Private Sub EnableControls(ByVal Enabled As Boolean)
        Dim o As Control
        For Each o In GroupBox.Controls
            If Not o Is Panel1 Then
                o.Enabled = Enabled
            End If
        Next
        dtpEndDate.Enabled = Enabled
    End Sub
    Private Sub A_DatumHerhaalSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Builds a new table on each call whose IDs are the EveryNths values First to Last, with Dutch
    ''' descriptions.
    ''' </summary>
    Private Function Zoveelste() As DataTable
        Dim dt As DataTable = New DataTable("zoveelste")
        Dim dr As DataRow

        dt.Columns.Add("ID", GetType(System.Int32))
        dt.Columns.Add("Description", GetType(System.String))

        dr = dt.NewRow
        dr.Item("ID") = EveryNths.First
        dr.Item("Description") = "eerste"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr.Item("ID") = EveryNths.Second
        dr.Item("Description") = "tweede"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr.Item("ID") = EveryNths.Third
        dr.Item("Description") = "derde"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr.Item("ID") = EveryNths.Fourth
        dr.Item("Description") = "vierde"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr.Item("ID") = EveryNths.Last
        dr.Item("Description") = "laatste"
        dt.Rows.Add(dr)


        Zoveelste = dt
    End Function
    ''' <summary>
    ''' Numbers days 1 for Monday to 7 for Sunday, unlike .NET's DayOfWeek, where Sunday is 0. The
    ''' first flag set in Monday-to-Sunday order wins, so Wednesday plus Friday gives 3, and no
    ''' flags give 1.
    ''' </summary>
    Private Function PickDay(ByRef Settings As RepeatSettings) As Integer
        If Settings.OnMonday Then
            Return 1
        ElseIf Settings.OnTuesday Then
            Return 2
        ElseIf Settings.OnWednesday Then
            Return 3
        ElseIf Settings.OnThursday Then
            Return 4
        ElseIf Settings.OnFriday Then
            Return 5
        ElseIf Settings.OnSaturday Then
            Return 6
        ElseIf Settings.OnSunday Then
            Return 7
        Else
            Return 1
        End If
    End Function
    ''' <summary>
    ''' Clears all seven flags and sets exactly one. Numbers outside 2 to 7, such as 0 or 8, become
    ''' Monday, which matches the function's default.
    ''' </summary>
    Private Sub PickDay(ByRef Settings As RepeatSettings, ByVal DayOfWeek As Integer)
        Settings.OnMonday = False
        Settings.OnTuesday = False
        Settings.OnWednesday = False
        Settings.OnThursday = False
        Settings.OnFriday = False
        Settings.OnSaturday = False
        Settings.OnSunday = False
        Select Case DayOfWeek
            Case 2
                Settings.OnTuesday = True
            Case 3
                Settings.OnWednesday = True
            Case 4
                Settings.OnThursday = True
            Case 5
                Settings.OnFriday = True
            Case 6
                Settings.OnSaturday = True
            Case 7
                Settings.OnSunday = True
            Case Else
                Settings.OnMonday = True
        End Select

    End Sub

#End Region

#Region " Public Methods "

#End Region

    Private Sub dtpEndDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEndDate.ValueChanged
        ' Stores only the date part of the picker's value.
        pr_EndDate = dtpEndDate.Value.Date
    End Sub

    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        ' Each tab page's Tag holds "1" to "4", matching the PerPeriods values, so the cast turns
        ' the selected tab into its period. Renumbering either side breaks this mapping.
        pr_Settings.PerPeriod = CType(TabControl.SelectedTab.Tag, PerPeriods)
        ' The new tab is filled from whatever pr_Settings already holds. Switching from a week
        ' rule with Tuesday and Thursday ticked to the month tab shows Tuesday and the old week
        ' interval.
        SetControls()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because InitControls binds data to the controls it
    ''' creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        InitControls()
    End Sub





End Class
