Imports JalvoVio
Imports JalvoVio.dbAutofin.Data

''' <summary>The data layer of JalvoVio through LINQ to SQL against the stand-in (job 10) and its constants (job 11).</summary>
<Collection("AutoFin")>
Public Class JalvoVioTests
    ''' <summary>
    ''' The shared AutoFinFixture of the "AutoFin" collection; the asserts that read or write raw
    ''' SQL go through it (Scalar, ConnectionString) and not through the JalvoVio methods under
    ''' test.
    ''' </summary>
    Private ReadOnly db As AutoFinFixture
    Private ReadOnly dc As JalvoVio.JalvoVio
    ''' <summary>
    ''' Every date in these tests is an offset of this fixed Monday, so the weekday expectations
    ''' hold on any run day: Monday plus 9 days is a Wednesday and plus 10 a Thursday.
    ''' </summary>
    Private Shared ReadOnly Monday As New Date(2024, 3, 4)

    Public Sub New(fixture As AutoFinFixture)
        db = fixture
        dc = fixture.DC
    End Sub

    ''' <summary>
    ''' Inserts an appointment on work order 1001 and activity 1, then links one user to it,
    ''' asserting both steps and returning the new id; pass a rule id from AddPlanningHerhaling as
    ''' herhaling to make it recurring, as the recurrence test does.
    ''' </summary>
    Private Function Afspraak(start As Date, minuten As Integer, userID As Integer, Optional herhaling As Integer = 0) As Integer
        ' AddPlanningAfspraak returns the new id; the assert below treats zero or less as a failed
        ' insert.
        Dim id = dc.AddPlanningAfspraak(New PlanningAfspraak With {.pa_StartTijd = start, .pa_TijdsDuur = minuten, .pa_Werkordernr = 1001, .pa_Activiteitnr = 1, .pa_HerhalingID = herhaling, .pa_Opmerking = "test"})
        Assert.True(id > 0)
        ' The user row points at the appointment id, so it can only be added once the appointment
        ' exists; its remark "monteur 1" is what the view later returns as vpa_OpmerkingMonteur.
        Assert.True(dc.AddPlanningGebruiker(New PlanningGebruiker With {.pg_AfspraakID = id, .pg_UserID = userID, .pg_Opmerking = "monteur " & userID}))
        Return id
    End Function

    <Fact>
    Public Sub WorkOrderAndAppointmentsOfADayAndOfAUserWithTableChanged()
        Dim status As JalvoVio.JalvoVio.RecordStatus
        ' CheckWerkorder returns the row or Nothing and reports through the ByRef status:
        ' ReadWrite for 1001, NoRecords for 1002, which the data keeps under another branch.
        Assert.Equal("AB-12-CD", dc.CheckWerkorder(1001, status).woh_Kenteken)
        Assert.Equal(JalvoVio.JalvoVio.RecordStatus.ReadWrite, status)
        Assert.Null(dc.CheckWerkorder(1002, status))     ' another branch
        Assert.Equal(JalvoVio.JalvoVio.RecordStatus.NoRecords, status)

        Dim changed As New List(Of String)
        ' TableChanged is a Shared event, so the handler is removed in Finally; left attached, it
        ' would keep collecting the table changes of every later test in the collection.
        Dim handler As JalvoVio.JalvoVio.TableChangedEventHandler = Sub(name, table) changed.Add(name)
        AddHandler JalvoVio.JalvoVio.TableChanged, handler
        Dim id As Integer
        Try
            id = Afspraak(Monday.AddDays(14).AddHours(9), 90, 1)
        Finally
            RemoveHandler JalvoVio.JalvoVio.TableChanged, handler
        End Try
        ' One event per insert, in insert order and with lowercase table names: the appointment
        ' first, then its user.
        Assert.Equal({"planningafspraak", "planninggebruiker"}, changed)

        Dim v = dc.GetViewPlanningAfspraak(id, status)
        ' The view row reports Read, where the work-order lookup above reported ReadWrite.
        Assert.Equal(JalvoVio.JalvoVio.RecordStatus.Read, status)
        Assert.Equal("Piet", v.vpa_MonteurNaam)
        Assert.Equal("monteur 1", v.vpa_OpmerkingMonteur)
        Assert.Equal("Jansen", v.vpa_Klantnaam)
        ' The end time is derived from start plus duration: 09:00 plus 90 minutes gives 10:30,
        ' hence AddHours(10.5).
        Assert.Equal(Monday.AddDays(14).AddHours(10.5), v.vpa_EindTijd.Value)
        ' The day overload and the day-and-user overload both find the one appointment; for user
        ' 3, who has nothing that day, Nothing comes back with NoRecords rather than an empty
        ' list.
        Assert.Equal({id}, dc.GetViewPlanningAfspraak(Monday.AddDays(14), False).Select(Function(a) a.vpa_AfspraakID))
        Assert.Equal({id}, dc.GetViewPlanningAfspraak(Monday.AddDays(14), 1, False).Select(Function(a) a.vpa_AfspraakID))
        Assert.Null(dc.GetViewPlanningAfspraak(Monday.AddDays(14), 3, False, status))
        Assert.Equal(JalvoVio.JalvoVio.RecordStatus.NoRecords, status)

        Dim reference As String = Nothing
        ' The UpdateRequest handler takes its argument ByRef; RequestUpdateMessage hands
        ' "planning" to the subscribed handler, which copies it out.
        Dim onRequest As JalvoVio.JalvoVio.UpdateRequestEventHandler = Sub(ByRef r As String) reference = r
        AddHandler JalvoVio.JalvoVio.UpdateRequest, onRequest
        JalvoVio.JalvoVio.RequestUpdateMessage("planning")
        RemoveHandler JalvoVio.JalvoVio.UpdateRequest, onRequest
        Assert.Equal("planning", reference)
    End Sub

    <Fact>
    Public Sub RecurrenceRulesAndRecurringAppointmentsOfADay()
        ' Rules without an end date get a far one, so only the expired rule, which sets its own
        ' end, stops before the checked days.
        Dim rule = Function(r As PlanningHerhaling) As Integer
                       If r.her_EindDatum = Nothing Then r.her_EindDatum = New Date(2030, 1, 1)
                       Return dc.AddPlanningHerhaling(r)
                   End Function
        ' As the cases below show, her_PerPeriode picks the unit (1 day, 2 week with weekday
        ' flags, 3 month, 4 year) and her_Periode the interval, so this rule means every second
        ' day.
        Dim perTwoDays = rule(New PlanningHerhaling With {.her_PerPeriode = 1, .her_Periode = 2})
        Dim monWed = rule(New PlanningHerhaling With {.her_PerPeriode = 2, .her_Periode = 1, .her_OpMaandag = True, .her_OpWoensdag = True})
        Dim monthDay = rule(New PlanningHerhaling With {.her_PerPeriode = 3, .her_Periode = 1})
        ' her_IedereZoveelste with a weekday flag picks that weekday's n-th occurrence in the
        ' month: 2 matches the second Tuesday of April and of October but not the third.
        Dim secondTuesday = rule(New PlanningHerhaling With {.her_PerPeriode = 3, .her_Periode = 1, .her_IedereZoveelste = 2, .her_OpDinsdag = True})
        ' With 5 the rule matches April's fifth Tuesday, which is also its last, and not the
        ' fourth one a week earlier.
        Dim lastTuesday = rule(New PlanningHerhaling With {.her_PerPeriode = 3, .her_Periode = 1, .her_IedereZoveelste = 5, .her_OpDinsdag = True})
        Dim yearly = rule(New PlanningHerhaling With {.her_PerPeriode = 4, .her_Periode = 1})
        Dim expired = rule(New PlanningHerhaling With {.her_PerPeriode = 1, .her_Periode = 1, .her_EindDatum = Monday.AddDays(6)})
        ' Each tuple is rule, day to check and expected answer; every check counts from a start of
        ' Monday 08:00, so monthly rules fall on the 4th and the two-day rule on Monday plus an
        ' even number of days.
        Dim cases = {(perTwoDays, Monday.AddDays(2), True), (perTwoDays, Monday.AddDays(3), False),
                     (monWed, Monday.AddDays(9), True), (monWed, Monday.AddDays(10), False),
                     (monthDay, New Date(2024, 4, 4), True), (monthDay, New Date(2024, 4, 5), False),
                     (secondTuesday, New Date(2024, 4, 9), True), (secondTuesday, New Date(2024, 4, 16), False),
                     (secondTuesday, New Date(2024, 10, 8), True), (secondTuesday, New Date(2024, 10, 15), False),
                     (lastTuesday, New Date(2024, 4, 30), True), (lastTuesday, New Date(2024, 4, 23), False),
                     (yearly, New Date(2025, 3, 4), True), (yearly, New Date(2025, 3, 5), False),
                     (expired, Monday.AddDays(4), True), (expired, Monday.AddDays(8), False)}
        For Each c In cases
            ' c.ToString() names the failing tuple in the message; the expired daily rule ends on
            ' Monday plus 6, so plus 4 is still true and plus 8 is false.
            Assert.True(c.Item3 = dc.AppointmentIsReoccurring(c.Item1, c.Item2, Monday.AddHours(8)), c.ToString())
        Next
        ' Every five months from 11-11-2030, across the year end.
        Dim everyFiveMonths = rule(New PlanningHerhaling With {.her_PerPeriode = 3, .her_Periode = 5, .her_EindDatum = New Date(2032, 1, 1)})
        ' The month count has to carry over the year end: from the 11th in November, five months
        ' on is April of the next year (true), and June there is seven months on (false).
        Assert.True(dc.AppointmentIsReoccurring(everyFiveMonths, New Date(2031, 4, 11), New Date(2030, 11, 11)))
        Assert.False(dc.AppointmentIsReoccurring(everyFiveMonths, New Date(2031, 6, 11), New Date(2030, 11, 11)))

        ' Given -1 instead of an id and a day, the lookup leaves out rules that ended before that
        ' day: expired, which ends on Monday plus 6, is missing on Monday plus 8 while yearly
        ' remains.
        Dim current = dc.GetPlanningHerhaling(-1, Monday.AddDays(8)).Select(Function(h) h.her_HerhaalID).ToList()
        Assert.Contains(yearly, current)
        Assert.DoesNotContain(expired, current)
        Assert.Equal(expired, dc.GetPlanningHerhaling(expired).First().her_HerhaalID)

        ' A recurring appointment for user 3 every second day from Monday 08:00.
        Dim id = Afspraak(Monday.AddHours(8), 30, 3, perTwoDays)
        Assert.Contains(id, dc.GetViewPlanningAfspraak(Monday.AddDays(2)).Select(Function(a) a.vpa_AfspraakID))
        Assert.Contains(id, dc.GetViewPlanningAfspraak(Monday.AddDays(2), 3).Select(Function(a) a.vpa_AfspraakID))
        ' With False the recurring appointment is not expanded onto Monday plus 2, so user 3 has
        ' nothing that day; Monday plus 3 is off the two-day rhythm even with expansion.
        Assert.Null(dc.GetViewPlanningAfspraak(Monday.AddDays(2), 3, False))
        Assert.Null(dc.GetViewPlanningAfspraak(Monday.AddDays(3), 3))

        Assert.True(dc.DelPlanningAfspraak(id))
        ' With a single user on the appointment, no user id is needed for this delete; the
        ' activities test shows the refusal when two users are linked.
        Assert.True(dc.DelPlanningGebruiker(id))
        Assert.True(dc.DelPlanningHerhaling(expired))
        Assert.Null(dc.GetPlanningHerhaling(expired))
    End Sub

    <Fact>
    Public Sub AvailabilityInItsThreeModesWithASuggestedTime()
        ' User 1 gets 09:00 to 10:00 and 11:00 to 12:00, leaving the hour from 10:00 free for the
        ' checks below.
        Dim day = Monday.AddDays(21)
        Dim first = Afspraak(day.AddHours(9), 60, 1)
        Afspraak(day.AddHours(11), 60, 1)
        Dim suggested As Date
        ' Check_StartTime fails because 09:30 falls in the first appointment, Check_EndTime
        ' because 11:30 falls in the second, while Check_Block passes for 10:15 to 10:45, which
        ' lies wholly in the gap.
        Assert.False(dc.CheckAvailabilityViewPlanningAfspraak(0, 1, day.AddHours(9.5), day.AddHours(9.75), JalvoVio.JalvoVio.TimeCheckMode.Check_StartTime, False, suggested))
        Assert.False(dc.CheckAvailabilityViewPlanningAfspraak(0, 1, day.AddHours(10.5), day.AddHours(11.5), JalvoVio.JalvoVio.TimeCheckMode.Check_EndTime, False, suggested))
        Assert.True(dc.CheckAvailabilityViewPlanningAfspraak(0, 1, day.AddHours(10.25), day.AddHours(10.75), JalvoVio.JalvoVio.TimeCheckMode.Check_Block, False, suggested))
        ' Passing the appointment's own id leaves it out of the clash check, so it may keep its
        ' own slot.
        Assert.True(dc.CheckAvailabilityViewPlanningAfspraak(first, 1, day.AddHours(9), day.AddHours(10), JalvoVio.JalvoVio.TimeCheckMode.Check_Block, False, suggested))   ' itself
        Assert.True(dc.CheckAvailabilityViewPlanningAfspraak(0, 3, day.AddHours(9), day.AddHours(10), JalvoVio.JalvoVio.TimeCheckMode.Check_Block, False, suggested))       ' other user
        ' Block mode catches a span that encloses an appointment even though neither 08:30 nor
        ' 10:30 lies inside one.
        Assert.False(dc.CheckAvailabilityViewPlanningAfspraak(0, 1, day.AddHours(8.5), day.AddHours(10.5), JalvoVio.JalvoVio.TimeCheckMode.Check_Block, False, suggested))  ' encloses the first
        ' With True a start is suggested: 10:30 to 11:30 clashes with 11:00, and its one hour fits
        ' the free 10:00 slot.
        Assert.False(dc.CheckAvailabilityViewPlanningAfspraak(0, 1, day.AddHours(10.5), day.AddHours(11.5), JalvoVio.JalvoVio.TimeCheckMode.Check_Block, True, suggested))
        Assert.Equal(day.AddHours(10), suggested)    ' the free hour between the two
        ' Two hours from 09:30 do not fit the one free hour, so the suggestion moves to 12:00,
        ' after the last appointment.
        Assert.False(dc.CheckAvailabilityViewPlanningAfspraak(0, 1, day.AddHours(9.5), day.AddHours(11.5), JalvoVio.JalvoVio.TimeCheckMode.Check_Block, True, suggested))
        Assert.Equal(day.AddHours(12), suggested)    ' after the last one
    End Sub

    <Fact>
    Public Sub LockIsHeldFifteenMinutesThenTakenOverAndUnlocked()
        Dim id = Afspraak(Monday.AddDays(28).AddHours(9), 60, 1)
        Assert.True(dc.LockPlanningAfspraak(id, JalvoVio.JalvoVio.LockStatus.Lock))
        ' A second lock on a row whose lock is still fresh is refused.
        Assert.False(dc.LockPlanningAfspraak(id, JalvoVio.JalvoVio.LockStatus.Lock))
        ' The lock column holds the time it was taken; putting it 16 minutes back by hand makes it
        ' older than the fifteen-minute hold, so the next Lock takes it over.
        Dim cmd As New TorbeZo.AttSqlCommand("UPDATE PlanningAfspraak SET pa_Lock = @lock WHERE pa_AfspraakID = @id", False, db.ConnectionString)
        cmd.AddSqlParameter("@lock", Now.AddMinutes(-16))
        cmd.AddSqlParameter("@id", id)
        cmd.ExecuteNonQuery()                        ' another client locked it 16 minutes ago
        Assert.True(dc.LockPlanningAfspraak(id, JalvoVio.JalvoVio.LockStatus.Lock))
        Assert.True(dc.LockPlanningAfspraak(id, JalvoVio.JalvoVio.LockStatus.Unlock))
        ' Unlock sets the column to NULL, read back here without the data layer.
        Assert.True(IsDBNull(db.Scalar("SELECT pa_Lock FROM PlanningAfspraak WHERE pa_AfspraakID = " & id)))
        Assert.False(dc.LockPlanningAfspraak(-1, JalvoVio.JalvoVio.LockStatus.Lock))

        Dim record As PlanningAfspraak = Nothing
        ' UpdatePlanningAfspraak hands back the row ByRef; the change made to it reaches the table
        ' only through Submit.
        Assert.True(dc.UpdatePlanningAfspraak(id, record))
        record.pa_Opmerking = "gewijzigd"
        Assert.True(dc.Submit())
        Assert.Equal("gewijzigd", db.Scalar("SELECT pa_Opmerking FROM PlanningAfspraak WHERE pa_AfspraakID = " & id))
    End Sub

    <Fact>
    Public Sub ActivitiesUsersPlanningUsersAndSettings()
        ' True filters the list, here to Anna and Piet in name order: Klaas exists, as the plain
        ' lookup by id shows, but is not returned with the filter.
        Assert.Equal({"Anna", "Piet"}, dc.GetGebruiker(-1, True).Select(Function(g) g.gebr_Naam))
        Assert.Null(dc.GetGebruiker(2, True))
        Assert.Equal("Klaas", dc.GetGebruiker(2).Single().gebr_Naam)
        ' 60 is the planning duration that the settings test in PlanningModuleTests changes to 45
        ' and then puts back.
        Assert.Equal(60, dc.GetAVastGeg().First().cfg_PlanningDuur)

        Assert.Equal({"Ziek"}, dc.GetPlanningActiviteit(-1, True).Select(Function(a) a.pact_Naam))
        ' pact_Naam is NOT NULL in the table, and the add reports the refusal as -1 instead of
        ' throwing.
        Assert.Equal(-1, dc.AddPlanningActiviteit(New PlanningActiviteit With {.pact_Omschrijving = "zonder naam"}))   ' NOT NULL: refused
        Dim act As New PlanningActiviteit With {.pact_Naam = "Poetsen", .pact_Omschrijving = "Wassen en poetsen"}
        Dim actID = dc.AddPlanningActiviteit(act)
        Assert.Equal("Poetsen", dc.GetPlanningActiviteit(actID).Single().pact_Naam)
        ' An appointment planned on the activity goes with it, and so do its users.
        Dim onActivity = dc.AddPlanningAfspraak(New PlanningAfspraak With {.pa_StartTijd = Monday.AddDays(28).AddHours(9), .pa_TijdsDuur = 30, .pa_Activiteitnr = actID, .pa_Opmerking = "poetsen"})
        Assert.True(dc.AddPlanningGebruiker(New PlanningGebruiker With {.pg_AfspraakID = onActivity, .pg_UserID = 1, .pg_Opmerking = ""}))
        ' Deleting the activity takes its appointment and that appointment's user rows with it, as
        ' the three Null asserts check.
        Assert.True(dc.DelPlanningActiviteit(act))
        Assert.Null(dc.GetPlanningActiviteit(actID))
        Assert.Null(dc.GetViewPlanningAfspraak(onActivity))
        Assert.Null(dc.GetPlanningGebruiker(onActivity))

        Dim id = Afspraak(Monday.AddDays(35).AddHours(9), 60, 1)
        Assert.True(dc.AddPlanningGebruiker(New PlanningGebruiker With {.pg_AfspraakID = id, .pg_UserID = 3, .pg_Opmerking = ""}))
        Assert.Equal({1, 3}, dc.GetPlanningGebruiker(id).Select(Function(p) p.pg_UserID).OrderBy(Function(u) u))
        ' With two users linked and no user id given, the delete refuses and returns False; naming
        ' user 3 removes only that link and leaves user 1.
        Assert.False(dc.DelPlanningGebruiker(id))    ' two users and none named: nothing deleted
        Assert.True(dc.DelPlanningGebruiker(id, 3))
        Assert.Equal(1, dc.GetPlanningGebruiker(id, 1).Single().pg_UserID)
    End Sub

    <Fact>
    Public Sub ConstantOfATableFieldAndOfOneWithout()
        ' Reads per-field display settings from the CConstanten table of the same database as the
        ' data context.
        Dim constants As New JalvoVio.Constants(dc.DatabaseName, "CConstanten", dc.ConnectionString)
        Dim c As JalvoVio.Constants.Constant
        ' A field with a row yields its caption, alignment, format string and maximum length;
        ' pact_Omschrijving has none, so GetConstant returns False.
        Assert.True(constants.GetConstant("planningactiviteit", "PACT_ACTIVITEITID", c))
        Assert.Equal("Nummer", c.Omschrijving)
        Assert.Equal(JalvoVio.Constants.enuAlignmentMode.AlignRight, c.Alignment)
        Assert.Equal("000000", c.FormatString)
        Assert.Equal(6, c.MaxLength)
        Assert.False(constants.GetConstant("PlanningActiviteit", "pact_Omschrijving", c))
    End Sub
End Class
