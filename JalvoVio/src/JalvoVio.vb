Imports JalvoVio.dbAutofin.Data
Imports System.Data.Linq

Public Class JalvoVio

    Public Enum TimeCheckMode
        Check_Block = 0
        Check_StartTime = 1
        Check_EndTime = 2
    End Enum

    Public Enum ReoccurrenceMode
        Day = 1
        Week = 2
        Month = 3
        Year = 4
    End Enum

    Public Enum RecoccurenceIndicator
        ByNumber = 0
        First = 1
        Second = 2
        Third = 3
        Fourth = 4
        Last = 5
    End Enum

    Public Enum LockStatus
        Lock = 10
        Unlock = 20
    End Enum

    ' gebruikt voor controle op read/write op de applicatie
    Public Enum RecordStatus
        ''' <summary>
        ''' Optional Status parameters default to Nothing, which is 0 and matches none of these
        ''' members until a method sets them.
        ''' </summary>
        NoRecords = -1
        Read = 1
        Write = 2
        ReadWrite = 3
    End Enum

    'EVENT TOEVOEGINGEN!
    Public Delegate Sub ErrorSubmitEventHandler(ByVal TableName As String)
    ''' <summary>
    ''' The events are Shared, so a handler receives changes made through any instance.
    ''' </summary>
    Public Shared Event ErrorSubmit As ErrorSubmitEventHandler

    Public Delegate Sub TableChangedEventHandler(ByVal TableName As String, ByVal Table As Object)
    Public Shared Event TableChanged As TableChangedEventHandler


    ''' <summary>
    ''' Handlers receive Reference ByRef, but a change they make does not reach the caller of this
    ''' method.
    ''' </summary>
    Public Shared Sub RequestUpdateMessage(ByVal Reference As String)
        RaiseEvent UpdateRequest(Reference)
    End Sub
    Public Shared Event UpdateRequest(ByRef Reference As String)

    Private Shared g_Filiaalnr As Integer
    Private Shared g_ConnectionString As String
    Private g_GF As New A_Controls_Net.A_GlobalFunctions
    ''' <summary>
    ''' The context, branch number and connection string are Shared, so every JalvoVio instance
    ''' reads and writes the same values; constructing a second instance with another branch or
    ''' server switches all existing instances too.
    ''' </summary>
    Private Shared g_DataContext As New dbAutofin.dcAutofinDataContext()


    Public ReadOnly Property DataConnection() As dbAutofin.dcAutofinDataContext
        Get
            Return g_DataContext
        End Get
    End Property

    ''' <summary>
    ''' Het filiaalnummer.
    ''' </summary>
    Property FiliaalNummer() As Integer
        Get
            Return g_Filiaalnr
        End Get
        Set(ByVal val As Integer)
            g_Filiaalnr = val
        End Set
    End Property

    ' Returns the SQL Database Connection string
    ''' <summary>
    ''' De sql connectie string.
    ''' </summary>
    ReadOnly Property ConnectionString() As String
        Get
            Return g_ConnectionString
        End Get
    End Property

    ''' <summary>
    ''' De database naam.
    ''' </summary>
    ReadOnly Property DatabaseName() As String
        Get
            Return g_DataContext.Connection.Database
        End Get
    End Property

#Region " Werkorderheader "

    ''' <summary>
    ''' controleer de werkorder op bestaan.
    ''' </summary>
    Public Function CheckWerkorder(ByVal Werkordernr As Integer, Optional ByRef Status As RecordStatus = Nothing) As WerkOrderHeader

        Dim dQuery = From pp In g_DataContext.WerkOrderHeader _
                     Where pp.woh_Filiaalnr = g_Filiaalnr And pp.woh_Ordernr = Werkordernr

        ' Returns Nothing unless exactly one work order with this number exists in the current
        ' branch.
        If dQuery.Count <> 1 Then
            Status = RecordStatus.NoRecords
            Return Nothing
        End If

        Status = RecordStatus.ReadWrite
        Return dQuery.First

    End Function

#End Region

#Region " Planning "

    ''' <summary>
    ''' Returns False when the appointment is not in the current branch or is locked by someone
    ''' within the last 15 minutes.
    ''' </summary>
    Public Function LockPlanningAfspraak(ByVal AfspraakID As Integer, ByVal Action As LockStatus) As Boolean
        Dim dQuery = From pp In g_DataContext.PlanningAfspraak _
                         Where pp.pa_AfspraakID = AfspraakID And pp.pa_Filiaal = g_Filiaalnr
        Dim dRecord As PlanningAfspraak

        If dQuery.Count = 0 Then Return False

        dRecord = dQuery.First
        ' Reloads the row from the database, overwriting cached values, so the lock test sees a
        ' lock set by another client instead of the value cached when the row was first loaded.
        g_DataContext.Refresh(RefreshMode.OverwriteCurrentValues, dRecord)
        Select Case Action
            Case LockStatus.Lock
                If dRecord.pa_Lock.HasValue Then
                    Dim dTE15minTeVroeg As Date
                    dTE15minTeVroeg = Now.AddMinutes(-15)
                    ' A lock counts as held for 15 minutes and may be taken over after that.
                    ' Example: locked at 10:00, a Lock call at 10:14 returns False and one at
                    ' 10:15 returns True.
                    If dRecord.pa_Lock <= dTE15minTeVroeg Then
                        GoTo WelLock
                    End If
                    Return False
                End If
WelLock:
                dRecord.pa_Lock = Now
                ' The update event is suppressed so lock changes do not raise TableChanged for
                ' listeners.
                Submit(SuppressUpdateEvent:=True)
                Return True

            ' Any action other than Lock clears the lock without checking who set it or when.
            Case Else
                dRecord.pa_Lock = Nothing
                Submit(SuppressUpdateEvent:=True)
                Return True

        End Select


    End Function

    ''' <summary>
    '''fetch ALLE records uit de View_PlanningAfspraak
    ''' </summary>
    ''' <returns>Een <c>View_PlanningAfspraak</c></returns> 
    Public Function GetViewPlanningAfspraak(ByVal AfspraakID As Integer, Optional ByRef Status As RecordStatus = Nothing) As View_PlanningAfspraak

        ' fetch de record
        Dim dQuery = From pp In g_DataContext.View_PlanningAfspraak _
                 Where pp.vpa_AfspraakID = AfspraakID And pp.vpa_Filiaalnr = g_Filiaalnr

        ' A missing appointment, or one in another branch, gives Nothing with status NoRecords.
        If dQuery.Count = 1 Then
            Status = RecordStatus.Read
            Return dQuery.First
        Else
            Status = RecordStatus.NoRecords
            Return Nothing
        End If

    End Function

    ''' <summary>
    '''fetch ALLE records uit de View_PlanningAfspraak
    ''' </summary>
    ''' <returns>Een <c>View_PlanningAfspraak</c></returns> 
    Public Function GetViewPlanningAfspraak(ByVal OpDag As Date, Optional ByVal FetchReoccurring As Boolean = True, Optional ByRef Status As RecordStatus = Nothing) As IEnumerable(Of View_PlanningAfspraak)

        Dim dQuery As IEnumerable(Of View_PlanningAfspraak)


        If FetchReoccurring Then
            ' Every recurring row is fetched whatever its date, because the recurrence rule cannot
            ' be evaluated in SQL; the Where below filters them in memory.
            dQuery = From pp In g_DataContext.View_PlanningAfspraak _
                     Where ((pp.vpa_StartTijd.Date = OpDag.Date Or _
                           CType(pp.vpa_EindTijd, Date).Date = OpDag.Date) Or _
                           pp.vpa_HerhalingID > 0) And pp.vpa_Filiaalnr = g_Filiaalnr _
                           Order By pp.vpa_StartTijd

            'Define few customized criteria
            dQuery = dQuery.Where(Function(value) CheckReoccurenceViewPlanningAfspraak(value, OpDag))

        Else
            dQuery = From pp In g_DataContext.View_PlanningAfspraak _
                     Where ((pp.vpa_StartTijd.Date = OpDag.Date Or _
                           CType(pp.vpa_EindTijd, Date).Date = OpDag.Date)) _
                           And pp.vpa_Filiaalnr = g_Filiaalnr _
                           Order By pp.vpa_StartTijd

        End If

        ' An empty result gives Nothing rather than an empty sequence, so callers must test for
        ' Nothing before enumerating.
        If dQuery.Count < 1 Then
            Status = RecordStatus.NoRecords
            Return Nothing
        Else
            Status = RecordStatus.Read
            Return dQuery
        End If

    End Function

    ''' <summary>
    '''fetch ALLE records uit de View_PlanningAfspraak
    ''' </summary>
    ''' <returns>Een <c>View_PlanningAfspraak</c></returns> 
    Public Function GetViewPlanningAfspraak(ByVal OpDag As Date, ByVal UserID As Integer, Optional ByVal FetchReoccurring As Boolean = True, Optional ByRef Status As RecordStatus = Nothing) As IEnumerable(Of View_PlanningAfspraak)

        Dim dQuery As IEnumerable(Of View_PlanningAfspraak)


        If FetchReoccurring Then
            dQuery = From pp In g_DataContext.View_PlanningAfspraak _
                     Where ((pp.vpa_StartTijd.Date = OpDag.Date Or _
                           CType(pp.vpa_EindTijd, Date).Date = OpDag.Date) Or _
                           pp.vpa_HerhalingID > 0) And pp.vpa_Filiaalnr = g_Filiaalnr _
                           And pp.vpa_MonteurID = UserID _
                           Order By pp.vpa_StartTijd

            'Define few customized criteria
            dQuery = dQuery.Where(Function(value) CheckReoccurenceViewPlanningAfspraak(value, OpDag))

        Else
            dQuery = From pp In g_DataContext.View_PlanningAfspraak _
                     Where ((pp.vpa_StartTijd.Date = OpDag.Date Or _
                           CType(pp.vpa_EindTijd, Date).Date = OpDag.Date)) _
                           And pp.vpa_Filiaalnr = g_Filiaalnr _
                           And pp.vpa_MonteurID = UserID _
                           Order By pp.vpa_StartTijd

        End If

        If dQuery.Count < 1 Then
            Status = RecordStatus.NoRecords
            Return Nothing
        Else
            Status = RecordStatus.Read
            Return dQuery
        End If

    End Function


    Private Function CheckReoccurenceViewPlanningAfspraak(ByVal Input As View_PlanningAfspraak, ByVal CheckDate As Date) As Boolean

        Dim passed As Boolean = False
        With Input
            ' Non-recurring rows pass unchanged because the SQL query already limited them to the
            ' date.
            If .vpa_HerhalingID > 0 Then ' Check if it matches day.
                ' First check, if the start date or end date equals the selected date, then it should be fetched.
                If .vpa_StartTijd.Date = CheckDate.Date OrElse CType(.vpa_EindTijd, Date).Date = CheckDate.Date Then
                    passed = True
                Else
                    passed = AppointmentIsReoccurring(.vpa_HerhalingID, CheckDate, .vpa_StartTijd)
                End If
            Else
                passed = True
            End If
        End With
        Return passed
    End Function


    ''' <summary>
    '''Checks if an appointment fits in the selected timeslot
    ''' </summary>
    ''' <param name="AfspraakID">The Appointment ID</param>
    ''' <param name="UserID">The ID of the user</param>
    ''' <param name="StartTime">The StartTime of the appointment</param>
    ''' <param name="EndTime">The EndTum of the appointment</param>
    ''' <param name="Mode">Check on: Block, StartTime, EndTime</param>
    ''' <param name="SuggestDate">true if the function should return a suggested date, False when not. Is returned in SuggestedDate</param>
    ''' <param name="SuggestedDate">The suggested date</param>
    ''' <returns>$true $false</returns> 
    Public Function CheckAvailabilityViewPlanningAfspraak(ByVal AfspraakID As Integer, ByVal UserID As Integer, ByVal StartTime As Date, ByVal EndTime As Date, ByVal Mode As TimeCheckMode, ByVal SuggestDate As Boolean, ByRef SuggestedDate As Date) As Boolean

        ' Returns True when no other appointment of this user in this branch overlaps, False on a
        ' clash. The appointment itself is excluded by AfspraakID so that editing it does not
        ' clash with its own record.
        Dim dQuery As IQueryable(Of View_PlanningAfspraak) = Nothing

        Select Case Mode

            Case TimeCheckMode.Check_StartTime ' Starttijd
                ' Bounds are inclusive: an existing appointment ending at 10:00 clashes with a new
                ' one starting at 10:00.
                dQuery = From pp In g_DataContext.View_PlanningAfspraak _
                         Where StartTime >= pp.vpa_StartTijd And StartTime <= CType(pp.vpa_EindTijd, Date) And pp.vpa_Filiaalnr = g_Filiaalnr _
                         And pp.vpa_MonteurID = UserID And pp.vpa_AfspraakID <> AfspraakID _
                         Order By pp.vpa_StartTijd

            Case TimeCheckMode.Check_EndTime ' Eindtijd
                dQuery = From pp In g_DataContext.View_PlanningAfspraak _
                         Where EndTime >= pp.vpa_StartTijd And EndTime <= CType(pp.vpa_EindTijd, Date) And pp.vpa_Filiaalnr = g_Filiaalnr _
                         And pp.vpa_MonteurID = UserID And pp.vpa_AfspraakID <> AfspraakID _
                         Order By pp.vpa_StartTijd

            ' Block mode, and any unknown mode, matches an existing appointment when StartTime or
            ' EndTime lies within it, or when it lies within StartTime to EndTime.
            Case Else ' block
                dQuery = From pp In g_DataContext.View_PlanningAfspraak _
                         Where ((StartTime >= pp.vpa_StartTijd And StartTime <= CType(pp.vpa_EindTijd, Date)) _
                                Or _
                                (EndTime >= pp.vpa_StartTijd And EndTime <= CType(pp.vpa_EindTijd, Date)) _
                                Or _
                                (StartTime <= pp.vpa_StartTijd And EndTime >= CType(pp.vpa_EindTijd, Date))) _
                         And pp.vpa_Filiaalnr = g_Filiaalnr _
                         And pp.vpa_MonteurID = UserID And pp.vpa_AfspraakID <> AfspraakID _
                         Order By pp.vpa_StartTijd

        End Select

        If Not dQuery Is Nothing Then
            If dQuery.Count > 0 Then
                ' A suggestion is only computed when there is a clash; SuggestedDate is left
                ' untouched when the slot is free.
                If SuggestDate Then
                    ' Kijk hoelang de afspraak duurt:

                    SuggestedDate = Nothing
                    ' Query is not materialised, so each Count and ElementAtOrDefault call in the
                    ' loop runs it against the database again.
                    Dim Query As IEnumerable(Of View_PlanningAfspraak) = From pp In g_DataContext.View_PlanningAfspraak _
                     Where StartTime.Date = pp.vpa_StartTijd.Date And pp.vpa_Filiaalnr = g_Filiaalnr _
                     And pp.vpa_MonteurID = UserID And pp.vpa_AfspraakID <> AfspraakID _
                     Order By pp.vpa_StartTijd

                    ' A SuggestedDate still equal to Nothing after the loop means no free slot was
                    ' found that day.
                    For ii As Integer = 0 To Query.Count - 1

                        If ii = Query.Count - 1 Then
                            ' Last appointment
                            If CType(Query.ElementAtOrDefault(ii).vpa_EindTijd, Date) + (EndTime - StartTime) > StartTime.Date.AddMinutes(1439) Then
                                ' No free time left for this user today
                            Else
                                SuggestedDate = Query.ElementAtOrDefault(ii).vpa_EindTijd
                                Exit For
                            End If
                        Else
                            ' Meerdere afspraken van elkaar
                            If StartTime >= Query.ElementAtOrDefault(ii).vpa_EindTijd Then
                                Dim AfspSleuf As TimeSpan = Query.ElementAtOrDefault(ii + 1).vpa_StartTijd - Query.ElementAtOrDefault(ii).vpa_EindTijd
                                ' Controle op: Hetzelfde of groter dan tijdslot?
                                If AfspSleuf.TotalMinutes > 0 Then
                                    If AfspSleuf >= EndTime - StartTime Then
                                        SuggestedDate = Query.ElementAtOrDefault(ii).vpa_EindTijd
                                        Exit For
                                    Else
                                        ' te kort!
                                    End If
                                End If
                            End If

                        End If


                    Next

                End If

                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    '''Checks if the appointment is reoccurring on CheckDate and returns true if the appointment is reoccurring on CheckDate
    ''' </summary>
    ''' <param name="HerhaalID">Reoccurrence to check</param>
    ''' <param name="ControleDatum">the date to check if it matches the reoccurrence</param>
    ''' <param name="StartDatum">the original appointment date & time startday</param>
    ''' <returns>$true $false</returns> 
    Public Function AppointmentIsReoccurring(ByVal HerhaalID As Integer, ByVal ControleDatum As Date, ByVal StartDatum As Date) As Boolean

        Dim Result As Boolean = False

        If HerhaalID > 0 Then
            ' Passing ControleDatum keeps only rules whose end date is on or after the check date,
            ' so an expired rule yields no match.
            Dim dQuery As IEnumerable(Of PlanningHerhaling) = GetPlanningHerhaling(HerhaalID, ControleDatum)
            Dim DD As TimeSpan
            Dim Iteratie As Integer
            DD = ControleDatum.Date - StartDatum.Date
            ' Controleer op afspraak datum

            If DD.Ticks >= 0 AndAlso dQuery IsNot Nothing AndAlso dQuery.Count > 0 Then
                With dQuery.First
                    ' Period kinds follow ReoccurrenceMode: 1 day, 2 week, 3 month, 4 year. Any
                    ' other value leaves the result False.
                    Select Case .her_PerPeriode
                        Case 1 ' Days
                            ' Alleen op perioden die matchen
                            If Math.Ceiling(DD.TotalDays) Mod .her_Periode = 0 Then Result = True

                        Case 2 ' Weeks
                            ' Alleen op perioden die matchen
                            If Math.Floor(Math.Ceiling(DD.TotalDays) / 7) Mod .her_Periode = 0 Then
                                Select Case ControleDatum.DayOfWeek
                                    Case DayOfWeek.Monday : Result = .her_OpMaandag
                                    Case DayOfWeek.Tuesday : Result = .her_OpDinsdag
                                    Case DayOfWeek.Wednesday : Result = .her_OpWoensdag
                                    Case DayOfWeek.Thursday : Result = .her_OpDonderdag
                                    Case DayOfWeek.Friday : Result = .her_OpVrijdag
                                    Case DayOfWeek.Saturday : Result = .her_OpZaterdag
                                    Case DayOfWeek.Sunday : Result = .her_OpZondag
                                End Select
                            End If

                        Case 3 ' Months

                            ' Alleen op perioden die matchen
                            ' Check door verschil in maanden
                            Iteratie = (ControleDatum.Year - StartDatum.Year) * 12 + ControleDatum.Month - StartDatum.Month
                            If Iteratie Mod .her_Periode = 0 Then

                                ' bereken dag waarop gecheckt moet worden (iedere x zoveelste ma ect.)
                                If .her_IedereZoveelste = 0 Then

                                    ' Selecteert op dezelfde dag elke maand
                                    If ControleDatum.Day = StartDatum.Day Then
                                        Result = True
                                    End If

                                Else
                                    Dim CheckDay As DayOfWeek
                                    ' bereken weekdag waarop gecheckt moet worden
                                    If .her_OpMaandag Then
                                        CheckDay = DayOfWeek.Monday
                                    ElseIf .her_OpDinsdag Then
                                        CheckDay = DayOfWeek.Tuesday
                                    ElseIf .her_OpWoensdag Then
                                        CheckDay = DayOfWeek.Wednesday
                                    ElseIf .her_OpDonderdag Then
                                        CheckDay = DayOfWeek.Thursday
                                    ElseIf .her_OpVrijdag Then
                                        CheckDay = DayOfWeek.Friday
                                    ElseIf .her_OpZaterdag Then
                                        CheckDay = DayOfWeek.Saturday
                                    ElseIf .her_OpZondag Then
                                        CheckDay = DayOfWeek.Sunday
                                    Else
                                        CheckDay = DayOfWeek.Monday
                                    End If

                                    If ControleDatum.DayOfWeek = CheckDay Then

                                        ' Controleer op 1st, 2nd 3rd 4th en 5th tegelijk
                                        Select Case .her_IedereZoveelste
                                            Case 1 ' Eerste
                                                ' The first occurrence of a weekday always falls
                                                ' within days 1 to 7.
                                                If ControleDatum.Day <= 7 Then Result = True

                                            Case 2 ' Tweede
                                                ' The second occurrence of a weekday falls within days 8 to 14.
                                                If ControleDatum.Day > 7 AndAlso ControleDatum.Day <= 14 Then Result = True

                                            Case 3 ' Derde
                                                ' The third occurrence of a weekday falls within days 15 to 21.
                                                If ControleDatum.Day > 14 AndAlso ControleDatum.Day <= 21 Then Result = True

                                            Case 4 ' Vierde
                                                ' The fourth occurrence of a weekday falls within days 22 to 28.
                                                If ControleDatum.Day > 21 AndAlso ControleDatum.Day <= 28 Then Result = True

                                            Case 5 ' Laatste

                                                If Date.DaysInMonth(ControleDatum.Year, ControleDatum.Month) - ControleDatum.Day < 7 Then Result = True

                                        End Select

                                    End If

                                End If

                            End If


                        Case 4 ' Years

                            ' her_Periode is not consulted for yearly rules, so every year past
                            ' the start can match. Example: a start on 29 February only matches in
                            ' leap years.
                            If .her_IedereZoveelste = 0 Then

                                ' Selecteert op dezelfde dag elk jaar
                                If ControleDatum.Day = StartDatum.Day AndAlso ControleDatum.Month = StartDatum.Month Then
                                    Result = True
                                End If

                            Else
                                Dim CheckDay As DayOfWeek
                                ' bereken weekdag waarop gecheckt moet worden
                                If .her_OpMaandag Then
                                    CheckDay = DayOfWeek.Monday
                                ElseIf .her_OpDinsdag Then
                                    CheckDay = DayOfWeek.Tuesday
                                ElseIf .her_OpWoensdag Then
                                    CheckDay = DayOfWeek.Wednesday
                                ElseIf .her_OpDonderdag Then
                                    CheckDay = DayOfWeek.Thursday
                                ElseIf .her_OpVrijdag Then
                                    CheckDay = DayOfWeek.Friday
                                ElseIf .her_OpZaterdag Then
                                    CheckDay = DayOfWeek.Saturday
                                ElseIf .her_OpZondag Then
                                    CheckDay = DayOfWeek.Sunday
                                Else
                                    CheckDay = DayOfWeek.Monday
                                End If

                                ' The weekday variant also requires the month of the start date.
                                If ControleDatum.DayOfWeek = CheckDay AndAlso ControleDatum.Month = StartDatum.Month Then


                                    ' Controleer op 1st, 2nd 3rd 4th en 5th tegelijk
                                    Select Case .her_IedereZoveelste
                                        Case 1 ' Eerste
                                            If ControleDatum.Day <= 7 Then Result = True

                                        Case 2 ' Tweede
                                            ' The second occurrence of a weekday falls within days 8 to 14.
                                            If ControleDatum.Day > 7 AndAlso ControleDatum.Day <= 14 Then Result = True

                                        Case 3 ' Derde
                                            ' The third occurrence of a weekday falls within days 15 to 21.
                                            If ControleDatum.Day > 14 AndAlso ControleDatum.Day <= 21 Then Result = True

                                        Case 4 ' Vierde
                                            ' The fourth occurrence of a weekday falls within days 22 to 28.
                                            If ControleDatum.Day > 21 AndAlso ControleDatum.Day <= 28 Then Result = True

                                        Case 5 ' Laatste

                                            If Date.DaysInMonth(ControleDatum.Year, ControleDatum.Month) - ControleDatum.Day < 7 Then Result = True

                                    End Select

                                End If

                            End If
                    End Select

                End With

            End If

        End If
        Return Result

    End Function

    ''' <summary>
    '''Voegt een afspraak toe aan de planning
    ''' </summary>
    ''' <param name="Afspraak">De afspraak</param>
    ''' <returns>AfspraakID</returns> 
    Public Function AddPlanningAfspraak(ByVal Afspraak As PlanningAfspraak, Optional ByVal SuppressUpdateEvent As Boolean = False) As Integer

        ' Add the filial number
        Afspraak.pa_Filiaal = g_Filiaalnr

        ' Now add it to the table
        g_DataContext.PlanningAfspraak.InsertOnSubmit(Afspraak)

        ' Submit the table
        If Submit(SuppressUpdateEvent:=SuppressUpdateEvent) Then
            ' Returns the record ID (only if the table has a numeric record ID defined)
            Return Afspraak.pa_AfspraakID
        Else
            ' A failed submit has taken the insert back out of the shared context.
            Return -1
        End If

    End Function

    ''' <summary>
    '''Voegt een planning gebruiker toe
    ''' </summary>
    ''' <param name="PlanningGebruiker">De planning gebruiker</param>
    ''' <returns>$True indien succesvol</returns> 
    Public Function AddPlanningGebruiker(ByVal PlanningGebruiker As PlanningGebruiker) As Boolean

        ' Now add it to the table
        g_DataContext.PlanningGebruiker.InsertOnSubmit(PlanningGebruiker)

        ' Submit the table
        If Submit() Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    '''Haal Plan Gebruiker records op
    ''' </summary>
    ''' <param name="AfspraakID">Als deze ingevuld is dan worden door de AfspraakID alle gebruikers gehaald.</param>
    ''' <param name="UserID">Als deze ingevuld is dan worden door de UserID alle afspraken gehaald.</param>
    ''' <returns>PlanningGebruiker als IQuaryable OR empty</returns> 
    Public Function GetPlanningGebruiker(Optional ByVal AfspraakID As Integer = -1, Optional ByVal UserID As Integer = -1, Optional ByRef Status As RecordStatus = Nothing) As IQueryable(Of PlanningGebruiker)

        Dim dQuery As IQueryable(Of PlanningGebruiker)

        ' -1 means no filter on that field. Rows are not limited to the current branch.
        If AfspraakID = -1 AndAlso UserID = -1 Then
            dQuery = From pp In g_DataContext.PlanningGebruiker Order By pp.pg_AfspraakID
        ElseIf AfspraakID <> -1 And UserID = -1 Then
            dQuery = From pp In g_DataContext.PlanningGebruiker Where pp.pg_AfspraakID = AfspraakID _
                     Order By pp.pg_AfspraakID
        ElseIf AfspraakID = -1 And UserID <> -1 Then
            dQuery = From pp In g_DataContext.PlanningGebruiker Where pp.pg_UserID = UserID _
                     Order By pp.pg_UserID
        Else
            dQuery = From pp In g_DataContext.PlanningGebruiker Where pp.pg_AfspraakID = AfspraakID And pp.pg_UserID = UserID _
                     Order By pp.pg_UserID
        End If

        If dQuery.Count >= 1 Then
            Status = RecordStatus.Read
            Return dQuery
        Else
            Status = RecordStatus.NoRecords
            Return Nothing
        End If

    End Function

    ''' <summary>
    '''verwijderd de planning gebruikerrecord
    ''' </summary>
    ''' <returns>$True indien succesvol</returns> 
    Public Function DelPlanningGebruiker(ByVal AfspraakID As Integer, Optional ByVal UserID As Integer = -1) As Boolean

        Dim dQuery As IQueryable(Of PlanningGebruiker)
        Dim Result As Boolean = False

        If UserID <> -1 Then
            dQuery = From pp In g_DataContext.PlanningGebruiker _
                 Where pp.pg_AfspraakID = AfspraakID And pp.pg_UserID = UserID
        Else
            dQuery = From pp In g_DataContext.PlanningGebruiker _
                Where pp.pg_AfspraakID = AfspraakID
        End If

        If Not dQuery Is Nothing Then
            ' Deletes only when exactly one row matches. Without a UserID, an appointment linked
            ' to several users deletes nothing and returns False.
            If dQuery.Count = 1 Then
                g_DataContext.PlanningGebruiker.DeleteOnSubmit(dQuery.First)

                If Submit() Then Result = True
            End If
        End If


        Return Result

    End Function

    ''' <summary>
    '''Update een PlanningAfspraak
    ''' </summary>
    ''' <param name="AfspraakID">De afspraak die gewijzigd moet worden</param>
    ''' <param name="Afspraak">De afspraak die gewijzigd moet worden</param>
    ''' <returns>$True $False</returns> 
    Public Function UpdatePlanningAfspraak(ByVal AfspraakID As Integer, ByRef Afspraak As PlanningAfspraak, Optional ByRef Status As RecordStatus = Nothing) As Boolean

        ' Nothing is written here: the tracked record is handed back through Afspraak, and changes
        ' made to it are saved by the next Submit.
        Dim dQuery = From pp In g_DataContext.PlanningAfspraak _
                         Where pp.pa_AfspraakID = AfspraakID And pp.pa_Filiaal = g_Filiaalnr

        If dQuery.Count = 1 Then
            Status = RecordStatus.Read
            Afspraak = dQuery.First
            Return True
        Else
            Status = RecordStatus.NoRecords
            Afspraak = Nothing
            Return False
        End If

    End Function

    ''' <summary>
    '''fetch ALLE records uit de Gebruikers tabel
    ''' </summary>
    ''' <param name="UserID">De user.</param>
    ''' <param name="PlannableOnly">$True om alleen planbare users te laten zien.</param>
    ''' <returns>Gebruikers IQuaryAble or Empty</returns> 
    Public Function GetGebruiker(Optional ByVal UserID As Integer = -1, Optional ByVal PlannableOnly As Boolean = False, Optional ByRef Status As RecordStatus = Nothing) As IQueryable(Of Gebruikers)

        Dim dQuery As IQueryable(Of Gebruikers)

        ' Users are not filtered by branch.
        If PlannableOnly Then
            If UserID <> -1 Then
                dQuery = From pp In g_DataContext.Gebruikers _
                     Where pp.gebr_UserId = UserID AndAlso pp.gebr_Planbaar = True Order By pp.gebr_Naam
            Else
                dQuery = From pp In g_DataContext.Gebruikers Where pp.gebr_Planbaar = True _
                        Order By pp.gebr_Naam
            End If
        Else
            If UserID <> -1 Then
                dQuery = From pp In g_DataContext.Gebruikers _
                     Where pp.gebr_UserId = UserID Order By pp.gebr_Naam
            Else
                dQuery = From pp In g_DataContext.Gebruikers Order By pp.gebr_Naam
            End If
        End If

        If dQuery.Count >= 1 Then
            Status = RecordStatus.Read
            Return dQuery
        Else
            Status = RecordStatus.NoRecords
            Return Nothing
        End If

    End Function

#Region "PlanningActiviteit"
    ''' <summary>
    '''fetch ALLE records uit de PlanningActiviteit tabel
    ''' </summary>
    ''' <param name="ActiviteitID">De Activiteit of -1 voor alle</param>
    ''' <param name="Abcense">Indien true dan laat afwezigheid zien.</param>
    ''' <returns>PlanningActiviteit IQuaryAble or Empty</returns> 
    Public Function GetPlanningActiviteit(Optional ByVal ActiviteitID As Integer = -1, Optional ByVal Abcense As Boolean = False, Optional ByRef Status As RecordStatus = Nothing) As IQueryable(Of PlanningActiviteit)

        Dim dQuery As IQueryable(Of PlanningActiviteit)

        ' With Abcense False all activities are returned, including absence ones; True returns
        ' only absence activities.
        If Not Abcense Then
            If ActiviteitID <> -1 Then
                dQuery = From pp In g_DataContext.PlanningActiviteit _
                     Where pp.pact_ActiviteitID = ActiviteitID Order By pp.pact_Naam
            Else
                dQuery = From pp In g_DataContext.PlanningActiviteit Order By pp.pact_Naam
            End If
        Else
            If ActiviteitID <> -1 Then
                dQuery = From pp In g_DataContext.PlanningActiviteit _
                     Where pp.pact_ActiviteitID = ActiviteitID AndAlso _
                     pp.pact_Absentie = Abcense Order By pp.pact_Naam
            Else
                dQuery = From pp In g_DataContext.PlanningActiviteit _
                     Where pp.pact_Absentie = Abcense Order By pp.pact_Naam
            End If

        End If

        If dQuery.Count >= 1 Then
            Status = RecordStatus.Read
            Return dQuery
        Else
            Status = RecordStatus.NoRecords
            Return Nothing
        End If

    End Function

    ''' <summary>
    '''Record toevoegen aan de table PlanningActiviteit
    ''' </summary>
    ''' <param name="PlanningActiviteit">De PlanningActiviteit record</param>
    ''' <returns>Current record number (-1 bij fout)</returns> 
    Public Function AddPlanningActiviteit(ByRef PlanningActiviteit As PlanningActiviteit) As Integer

        ' Now add it to the table
        g_DataContext.PlanningActiviteit.InsertOnSubmit(PlanningActiviteit)

        ' Submit the table
        If Submit() Then
            ' Returns the record ID (only if the table has a numeric record ID defined)
            Return PlanningActiviteit.pact_ActiviteitID
        Else
            Return -1
        End If

    End Function

    ''' <summary>
    '''Record verwijderen uit de PlanningActiviteit tabel
    ''' </summary>
    ''' <param name="PlanningActiviteit">De record</param>
    ''' <returns>$True indien succesvol</returns> 
    Public Function DelPlanningActiviteit(ByRef PlanningActiviteit As PlanningActiviteit, Optional ByVal AutoSubmit As Boolean = True) As Boolean

        ' Now delete it from the table
        g_DataContext.PlanningActiviteit.DeleteOnSubmit(PlanningActiviteit)

        ' Submit the table
        If AutoSubmit AndAlso Not Submit() Then
            Return False
        End If
        Return True

    End Function
#End Region

#Region "PlanningHerhaling"
    ''' <summary>
    '''Add record to PlanningHerhaling tabel
    ''' </summary>
    ''' <param name="PlanningHerhaling">De record</param>
    ''' <returns>Current record ID (-1 bij fout)</returns> 
    Public Function AddPlanningHerhaling(ByVal PlanningHerhaling As PlanningHerhaling) As Integer

        ' Now add it to the table
        g_DataContext.PlanningHerhaling.InsertOnSubmit(PlanningHerhaling)

        ' Submit the table
        If Submit() Then
            ' Returns the record ID (only if the table has a numeric record ID defined)
            Return PlanningHerhaling.her_HerhaalID
        Else
            Return -1
        End If

    End Function

    ''' <summary>
    '''Verwijder een record uit de PlanningHerhaling tabel
    ''' </summary>
    ''' <param name="HerhaalID">De herhaling ID</param>
    ''' <returns>$true $false</returns> 
    Public Function DelPlanningHerhaling(ByVal HerhaalID As Integer, Optional ByVal AutoSubmit As Boolean = True) As Boolean

        Dim dQuery As IQueryable(Of PlanningHerhaling)
        Dim Result As Boolean = False

        dQuery = From pp In g_DataContext.PlanningHerhaling _
                     Where pp.her_HerhaalID = HerhaalID

        If Not dQuery Is Nothing Then
            If dQuery.Count = 1 Then
                g_DataContext.PlanningHerhaling.DeleteOnSubmit(dQuery.First)

                ' With AutoSubmit False the delete is queued but the result stays False.
                If AutoSubmit Then If Submit() Then Result = True
            End If
        End If

        Return Result

    End Function


    ''' <summary>
    '''Fetch planning herhaling record(s)
    ''' </summary>
    ''' <param name="HerhaalID">-1 if all the ID</param>
    ''' <returns>PlanningHerhaling IQuaryAble or Empty</returns> 
    Public Function GetPlanningHerhaling(Optional ByVal HerhaalID As Integer = -1, Optional ByVal SearchDate As Date = #12:00:00 AM#, Optional ByRef Status As RecordStatus = Nothing) As IQueryable(Of PlanningHerhaling)

        Dim dQuery As IQueryable(Of PlanningHerhaling)

        ' #12:00:00 AM# is the default Date value and means no date filter.
        If SearchDate <> #12:00:00 AM# Then

            If HerhaalID = -1 Then
                ' Sorted by end date descending, so First returns the rule that ends latest.
                dQuery = From pp In g_DataContext.PlanningHerhaling Where pp.her_EindDatum.Date >= SearchDate.Date Order By pp.her_EindDatum Descending
            Else
                dQuery = From pp In g_DataContext.PlanningHerhaling Where pp.her_HerhaalID = HerhaalID _
                AndAlso pp.her_EindDatum.Date >= SearchDate.Date Order By pp.her_EindDatum Descending
            End If
        Else
            If HerhaalID = -1 Then
                dQuery = From pp In g_DataContext.PlanningHerhaling Order By pp.her_EindDatum Descending
            Else
                dQuery = From pp In g_DataContext.PlanningHerhaling Where pp.her_HerhaalID = HerhaalID Order By pp.her_EindDatum Descending
            End If
        End If

        If dQuery.Count >= 1 Then
            Status = RecordStatus.Read
            Return dQuery
        Else
            Status = RecordStatus.NoRecords
            Return Nothing
        End If

    End Function
#End Region

#End Region

#Region " Algemene vast gegevens "

    ''' <summary>
    '''fetch de vaste records uit de Algemene vaste gegevens tabel
    ''' </summary>
    ''' <returns>AVastGeg IQuaryAble</returns> 
    Public Function GetAVastGeg(Optional ByRef Status As RecordStatus = Nothing) As IQueryable(Of AVastGeg)

        Dim dQuery = From pp In g_DataContext.AVastGeg Order By pp.cfg_PlanningDuur

        ' Unlike the other getters, the query is returned even when it is empty.
        If dQuery.Count >= 1 Then
            Status = RecordStatus.Read
        Else
            Status = RecordStatus.NoRecords
        End If
        Return dQuery

    End Function

#End Region

#Region " Submit en Kloters "

    Public Function Submit(Optional ByVal ConflictMode As ConflictMode = System.Data.Linq.ConflictMode.ContinueOnConflict, Optional ByVal SuppressUpdateEvent As Boolean = False) As Boolean

        ' The change set is read before submitting because SubmitChanges empties it; it is needed
        ' afterwards to raise TableChanged.
        Dim changes As ChangeSet = g_DataContext.GetChangeSet()

        Try
            ' With ContinueOnConflict all changes are attempted and conflicts are gathered; the
            ' conflict exception lands in the Catch below and yields False.
            g_DataContext.SubmitChanges(ConflictMode)


            ' Events are only raised after a successful submit, with the entity's table name in
            ' lower case and the entity itself.
            If Not SuppressUpdateEvent Then
                For Each Update As Object In changes.Updates
                    RaiseEvent TableChanged(g_GF.StripTableName(Update.ToString()).ToLower, Update)
                Next

                For Each Add As Object In changes.Inserts
                    RaiseEvent TableChanged(g_GF.StripTableName(Add.ToString()).ToLower, Add)
                Next

                For Each Del As Object In changes.Deletes
                    RaiseEvent TableChanged(g_GF.StripTableName(Del.ToString()).ToLower, Del)
                Next
            End If

            If g_DataContext.ChangeConflicts.Count > 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ' Any exception is swallowed, so False is the only sign of failure and no event is
            ' raised. The failed changes are taken back out of the shared context, so that they
            ' do not make every later Submit fail as well.
            For Each Add As Object In changes.Inserts
                g_DataContext.GetTable(Add.GetType()).DeleteOnSubmit(Add)
            Next
            For Each Del As Object In changes.Deletes
                g_DataContext.GetTable(Del.GetType()).InsertOnSubmit(Del)
            Next
            Try
                g_DataContext.Refresh(RefreshMode.OverwriteCurrentValues, changes.Updates)
            Catch
            End Try
            Return False
        End Try
    End Function

#End Region

#Region " Planning afspraak "

    ''' <summary>
    '''Record verwijderen uit de PlanningAfspraak tabel
    ''' </summary>
    ''' <param name="AfspraakID">De record</param>
    ''' <returns>$True indien succesvol</returns> 
    Public Function DelPlanningAfspraak(ByVal AfspraakID As Integer) As Boolean

        Dim dQuery = From pp In g_DataContext.PlanningAfspraak _
                 Where pp.pa_AfspraakID = AfspraakID And pp.pa_Filiaal = g_Filiaalnr

        Dim Result As Boolean = False

        If Not dQuery Is Nothing Then
            If dQuery.Count = 1 Then
                g_DataContext.PlanningAfspraak.DeleteOnSubmit(dQuery.First)

                If Submit() Then Result = True
            End If
        End If

        Return Result

    End Function

#End Region


    ''' <summary>
    ''' Stel de buffer filiaalnummer in.
    ''' </summary>
    Public Sub New(ByVal Server As String, ByVal Database As String, ByVal UserID As String, ByVal Password As String, Optional ByVal FiliaalNr As Integer = Nothing)

        g_ConnectionString = "Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=" & UserID & ";Password=" & Password & ";Integrated Security=False"
        ' Omitting FiliaalNr sets the shared branch to 0 for every instance.
        g_Filiaalnr = FiliaalNr

        ' Open the db connection if it's not open yet...
        If g_DataContext.Connection.ConnectionString <> g_ConnectionString Then
            Try
                g_DataContext.Connection.Close()
                g_DataContext.Connection.ConnectionString = g_ConnectionString
                g_DataContext.Connection.Open()
            Catch ex As Exception
                ' A failed connection only shows a message box; the object is still constructed
                ' and later queries will fail on the closed connection.
                MsgBox("Er kan geen verbinding met de database gemaakt worden:" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fout...")
            End Try
        End If

    End Sub

End Class
