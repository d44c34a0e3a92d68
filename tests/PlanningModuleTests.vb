Imports System.Data.SqlClient
Imports AlneLio

''' <summary>
''' Jobs 14 to 18: the three iuc controls loaded the way the host example (examples/Host) loads
''' them, on the stand-in with the schema and the host's demo data. Dialogs are answered as a user
''' would: a timer on the UI thread finds the open window and presses its button.
''' </summary>
Public Class PlanningModuleTests
    Implements IClassFixture(Of PlanningDb)

    Private ReadOnly Db As PlanningDb

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the culture is set again before every test.
    ''' </summary>
    Public Sub New(ByVal db As PlanningDb)
        Me.Db = db
        ' The program is made for a Dutch Windows: dates are typed and read as dd-MM-yyyy.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' Drains messages before showing the host and pumps again afterwards, so the module's load
    ''' work has run before a test looks at its controls.
    ''' </summary>
    Private Function OpenHost(ByVal module_ As String) As Host.HostForm
        Pump() ' what the previous window left in the queue
        Cursor.Position = New Point(1270, 790) ' the pointer off the board, as no user is moving it
        Dim h As New Host.HostForm(module_, Db.Server, "AutoFin", "sa", "secret", 1)
        h.Show()
        Pump()
        Return h
    End Function

    ''' <summary>
    ''' Keeps the UI thread handling messages for the given milliseconds; timers set up by OnDialog
    ''' tick only while messages are pumped, here or in a modal dialog's own loop.
    ''' </summary>
    Private Shared Sub Pump(Optional ByVal ms As Integer = 300)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal root As Control, ByVal name As String) As T
        ' Searches all nested controls by name; First throws if nothing matches, so a renamed
        ' control fails the test at once.
        Return CType(root.Controls.Find(name, True).First(), T)
    End Function

    Private Shared Function Board(ByVal h As Host.HostForm) As frmPlanning
        Return h.Control.Controls.OfType(Of frmPlanning)().First()
    End Function

    Private Shared Function Strips(ByVal h As Host.HostForm) As List(Of ucDayStrip)
        ' The day columns are the children of flpDagen in display order; the tiles are the
        ' children of each strip's flpAfspraken.
        Return Find(Of FlowLayoutPanel)(Board(h), "flpDagen").Controls.OfType(Of ucDayStrip)().ToList()
    End Function

    Private Shared Function Tiles(ByVal strip As ucDayStrip) As List(Of ucAppointment)
        Return Find(Of FlowLayoutPanel)(strip, "flpAfspraken").Controls.OfType(Of ucAppointment)().ToList()
    End Function

    ''' <summary>The seven-day period, so today always has a column.</summary>
    Private Shared Sub WeekView(ByVal h As Host.HostForm)
        Find(Of ComboBox)(Board(h), "cbPeriode").SelectedValue = 7
    End Sub

    Private Shared Function TodayStrip(ByVal h As Host.HostForm) As ucDayStrip
        ' First throws if no column shows today, which is why the tests switch to WeekView before
        ' calling this.
        Return Strips(h).First(Function(s) s.currentDate.Date = Today)
    End Function

    ''' <summary>From a timer: the first visible form that matches gets the action, once.</summary>
    Private Shared Sub OnDialog(ByVal match As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        ' A WinForms timer ticks on the UI thread, so it still fires while a modal dialog started
        ' by the test blocks the calling line.
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               ' The open forms are copied with ToList because the action may
                               ' close or open forms while the loop runs.
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.Visible AndAlso match(f) Then
                                       ' Stopped and disposed before the action runs, so a dialog
                                       ' opened by the action cannot trigger it a second time.
                                       t.Stop()
                                       t.Dispose()
                                       action(f)
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Answers the next message box with the button of the given result; keeps its text.</summary>
    Private Shared Sub AnswerMsgBox(ByVal result As DialogResult, Optional ByVal texts As List(Of String) = Nothing)
        OnDialog(Function(f) f.GetType().Name = "MessageBoxForm",
                 Sub(f)
                     If texts IsNot Nothing Then
                         ' The message box keeps its texts in non-public string fields; all of
                         ' them are joined with spaces so asserts can search the result with
                         ' Contains.
                         texts.Add(String.Join(" ", f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                             .Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))))
                     End If
                     ' The button matches by DialogResult or by its caption without the &
                     ' mnemonic, so "&Yes" becomes "Yes", which equals
                     ' DialogResult.Yes.ToString().
                     f.Controls.OfType(Of Button)().First(Function(b) b.DialogResult = result OrElse b.Text.Replace("&", "") = result.ToString()).PerformClick()
                 End Sub)
    End Sub

    ''' <summary>Runs the action on the appointment dialog when it opens (fields set, then an F-key).</summary>
    Private Shared Sub OnAfspraak(ByVal action As Action(Of frmAfspraak))
        OnDialog(Function(f) TypeOf f Is frmAfspraak, Sub(f) action(CType(f, frmAfspraak)))
    End Sub

    Private Shared Sub PressF(ByVal f As Form, ByVal n As Integer)
        ' The F-key buttons are named cmdF plus the number, so 9 presses cmdF9.
        Find(Of Button)(f, "cmdF" & n).PerformClick()
    End Sub

    Private Shared Sub RaiseMouseClick(ByVal c As Control, ByVal button As MouseButtons)
        ' OnMouseClick is protected, so it is called by reflection to raise MouseClick at (5, 5)
        ' inside the control without moving the real pointer.
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(c, New Object() {New MouseEventArgs(button, 1, 5, 5, 0)})
    End Sub
#End Region

    <Fact>
    Public Sub Board_PeriodsColumnsNavigationAndF12()
        Using h As Host.HostForm = OpenHost("planning")
            Dim frm As frmPlanning = Board(h)
            Dim dtp As DateTimePicker = Find(Of DateTimePicker)(frm, "dtpBegindatumPeriode")
            ' Default period 10 (work week): five day columns from the start of the week.
            Assert.Equal(5, Strips(h).Count)
            Dim shown As List(Of ucDayStrip) = Strips(h)
            Find(Of Button)(frm, "btnWeekVooruit").PerformClick()
            ' Each change of period or date rebuilds the columns, so the tests call Strips again
            ' after every change instead of reusing a list.
            Assert.True(shown.All(Function(s) s.IsDisposed)) ' the rebuild releases the old strips
            ' The week-forward button moves the start date by seven days.
            Assert.Equal(Today.AddDays(7), dtp.Value.Date)
            Find(Of Button)(frm, "btnVandaag").PerformClick()
            ' F12 from the host: the day view, "Algemeen" and one column per plannable mechanic.
            CType(h.Control, iucPlanningsModule).VB6_FKeyPressed(12)
            Assert.Equal(New String() {"Algemeen", "Anna", "Jan", "Klaas", "Piet"}, Strips(h).Select(Function(s) s.Title).ToArray())
            ' In the day view the back button shows "<< Dag" and moves the date back one day.
            Assert.Equal("<< Dag", Find(Of Button)(frm, "btnMaandTerug").Text)
            Find(Of Button)(frm, "btnMaandTerug").PerformClick()
            Assert.Equal(Today.AddDays(-1), dtp.Value.Date)
            CType(h.Control, iucPlanningsModule).VB6_FKeyPressed(12)
            ' A second F12 switches back to the five-column work week.
            Assert.Equal(5, Strips(h).Count)
        End Using
    End Sub

    <Fact>
    Public Sub Board_DayStripTilesCountsFilterAndRecurrence()
        Using h As Host.HostForm = OpenHost("planning")
            WeekView(h)
            Dim strip As ucDayStrip = TodayStrip(h)
            Dim titles As String() = Tiles(strip).Select(Function(t) t.Titel).ToArray()
            Assert.Contains("87-GZ-NP", titles)
            Assert.Contains("APK keuring", titles)
            ' "Overleg" started two weeks ago and recurs weekly on Monday to Friday.
            Dim weekday As Boolean = Today.DayOfWeek <> DayOfWeek.Saturday AndAlso Today.DayOfWeek <> DayOfWeek.Sunday
            Assert.Equal(weekday, titles.Contains("Overleg"))
            ' The count label shows the number of tiles in the strip.
            Assert.Equal(CStr(titles.Length), Find(Of Label)(strip, "lblAantalAfspraken").Text)
            Find(Of ComboBox)(Board(h), "cbAppointmentFilter").SelectedIndex = 2 ' with an activity
            ' Filter index 2 leaves only tiles whose Tag is -1; the work-order tile "87-GZ-NP" is
            ' dropped while the activity stays.
            Assert.True(Tiles(TodayStrip(h)).All(Function(t) CInt(t.Tag) = -1))
            Assert.Contains("APK keuring", Tiles(TodayStrip(h)).Select(Function(t) t.Titel))
            Assert.DoesNotContain("87-GZ-NP", Tiles(TodayStrip(h)).Select(Function(t) t.Titel))
            ' Three activities of ten hours on a Saturday add up to 30 hours, not to a time of day.
            Dim saturday As Date = Today.AddDays(13 - Today.DayOfWeek)
            For i As Integer = 1 To 3
                ' Each row runs 600 minutes from 07:00; three of them make 1800 minutes, shown as
                ' "30:00" rather than wrapping past 24 hours like a clock.
                Db.Scalar("INSERT INTO PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 0, 1, @p0, 600, 0, '')", saturday.AddHours(7))
            Next
            ' Setting the date picker rebuilds the columns for the week with that Saturday.
            Find(Of DateTimePicker)(Board(h), "dtpBegindatumPeriode").Value = saturday
            Assert.Equal("30:00", Find(Of Label)(Strips(h).Single(Function(s) s.currentDate.Date = saturday), "lblUren").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Appointment_AddByF8StripButtonAndVB6_OpenChangeSave()
        Using h As Host.HostForm = OpenHost("planning")
            WeekView(h)
            Dim iuc As iucPlanningsModule = CType(h.Control, iucPlanningsModule)
            ' F8 from the host: today at 06:00 for Piet on work order 1005.
            OnAfspraak(Sub(f)
                           Find(Of A_Controls_Net.A_ComboBox)(f, "cbMonteur").Value = 2
                           Find(Of A_Controls_Net.A_TextV3)(f, "txtWerkorder").Value = 1005
                           Find(Of A_Controls_Net.A_TextV3)(f, "txtDatum").Value = Today
                           Find(Of A_Controls_Net.A_TextV3)(f, "txtStartTijd").Value = #6:00:00 AM#
                           PressF(f, 9)
                       End Sub)
            iuc.VB6_FKeyPressed(8)
            ' The tile is kept for the edit below; GH-10-8N is the title the demo data gives work
            ' order 1005, and the 06:00 start singles out this one.
            Dim tile As ucAppointment = Tiles(TodayStrip(h)).Single(Function(t) t.Titel = "GH-10-8N" AndAlso t.StartTijd.Hour = 6)
            ' The host's VB6_AddAppointment, everything prefilled; only saved.
            OnAfspraak(Sub(f) PressF(f, 9))
            ' The remark passed last ends up in PlanningGebruiker.pg_Opmerking of user 3, found
            ' through the newest appointment id.
            iuc.VB6_AddAppointment(Today.AddDays(1), 1004, 3, 30, "Via host", "Klaar zetten")
            Assert.Equal("Klaar zetten", Db.Scalar("SELECT pg_Opmerking FROM PlanningGebruiker WHERE pg_UserID = 3 AND pg_AfspraakID = (SELECT MAX(pa_AfspraakID) FROM PlanningAfspraak)"))
            ' The strip's own button opens a new one too (left with F4).
            Dim opened As Boolean = False
            OnAfspraak(Sub(f)
                           opened = True
                           PressF(f, 4)
                       End Sub)
            Find(Of Button)(TodayStrip(h), "btnAdd").PerformClick()
            Assert.True(opened)
            ' A click on the tile opens it: change the duration and save; the lock is released.
            OnAfspraak(Sub(f)
                           Find(Of A_Controls_Net.A_TextV3)(f, "txtDuur").Value = 75
                           PressF(f, 9)
                       End Sub)
            ' The kept tile still names the row by AfspraakID; a NULL pa_Lock after the save shows
            ' that opening and saving left no lock behind.
            RaiseMouseClick(tile, MouseButtons.Left)
            Assert.Equal(75, Db.Scalar("SELECT pa_TijdsDuur FROM PlanningAfspraak WHERE pa_AfspraakID = @p0", tile.AfspraakID))
            Assert.Equal(DBNull.Value, Db.Scalar("SELECT pa_Lock FROM PlanningAfspraak WHERE pa_AfspraakID = @p0", tile.AfspraakID))
            ' The redrawn tile's end minus its start gives the new 75 minutes.
            Assert.Equal(75, Tiles(TodayStrip(h)).Single(Function(t) t.AfspraakID = tile.AfspraakID).EindTijd.Subtract(tile.StartTijd).TotalMinutes)
        End Using
    End Sub

    <Fact>
    Public Sub Appointment_F8InTheDialogOfAHostAddedOneAsksTheHostForAWorkOrder()
        Using h As Host.HostForm = OpenHost("planning")
            Dim texts As New List(Of String)
            OnAfspraak(Sub(f)
                           ' AnswerMsgBox is registered from inside the dialog's action, so its
                           ' timer starts while the appointment dialog is open and catches the
                           ' message box that F8 brings up.
                           AnswerMsgBox(DialogResult.OK, texts)
                           PressF(f, 8)
                       End Sub)
            ' With -1 for work order and user, F8 asks the host for a work order; the message
            ' names the appointment's id, so the appointment is already stored when the host is
            ' asked.
            CType(h.Control, iucPlanningsModule).VB6_AddAppointment(Today.AddDays(3), -1, -1, 20, "Zonder werkorder")
            Dim id As Object = Db.Scalar("SELECT MAX(pa_AfspraakID) FROM PlanningAfspraak WHERE pa_Opmerking = 'Zonder werkorder'")
            Assert.Contains("Nieuwe werkorder voor afspraak " & CStr(id), texts.Single())
            ' The same from the button of a column in the per-user day view (F12), here "Algemeen".
            OnAfspraak(Sub(f)
                           AnswerMsgBox(DialogResult.OK, texts)
                           PressF(f, 8)
                       End Sub)
            CType(h.Control, iucPlanningsModule).VB6_FKeyPressed(12)
            Find(Of Button)(Strips(h)(0), "btnAdd").PerformClick()
            ' texts now holds both answers, so the second message is the last one.
            Assert.Contains("Nieuwe werkorder voor afspraak " & CStr(Db.Scalar("SELECT MAX(pa_AfspraakID) FROM PlanningAfspraak")), texts.Last())
        End Using
    End Sub

    <Fact>
    Public Sub Appointment_ContextMenuWorkOrderJumpAndDeleteAfterYes()
        Using h As Host.HostForm = OpenHost("planning")
            WeekView(h)
            ' The row is inserted with raw SQL, so Redraw is needed before the board shows it.
            Db.Scalar("INSERT INTO PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 1002, -1, @p0, 30, 0, 'weg')", Today.AddHours(19))
            CType(h.Control, iucPlanningsModule).Redraw()
            Dim tile As ucAppointment = Tiles(TodayStrip(h)).Single(Function(t) t.StartTijd.Hour = 19)
            ' The reflection asks for a non-public ContextMenuStrip declared on ucDayStrip itself,
            ' which hides the public one that Control has.
            Dim menu As ContextMenuStrip = CType(GetType(ucDayStrip).GetProperty("ContextMenuStrip", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly).GetValue(TodayStrip(h)), ContextMenuStrip)
            ' "Naar werkorder": the host shows the number where it would open its work-order screen.
            Dim texts As New List(Of String)
            RaiseMouseClick(tile, MouseButtons.Right)
            ' The handler comes before PerformClick because the message box is modal and the click
            ' returns only after it is answered.
            AnswerMsgBox(DialogResult.OK, texts)
            menu.Items("TSMIWerkorder").PerformClick()
            Assert.Contains("Werkorder 1002 openen", texts.Single())
            ' "Verwijderen", answered Yes.
            RaiseMouseClick(Tiles(TodayStrip(h)).Single(Function(t) t.StartTijd.Hour = 19), MouseButtons.Right)
            AnswerMsgBox(DialogResult.Yes)
            menu.Items("TSMIVerwijderen").PerformClick()
            Assert.DoesNotContain(Tiles(TodayStrip(h)), Function(t) t.StartTijd.Hour = 19)
            ' The tile is gone from the strip and the row from the table.
            Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM PlanningAfspraak WHERE pa_AfspraakID = @p0", tile.AfspraakID))
        End Using
    End Sub

    <Fact>
    Public Sub Appointment_OverbookedSlotWarnsWithSuggestion()
        Using h As Host.HostForm = OpenHost("planning")
            Dim texts As New List(Of String)
            ' Jan has 11:00-12:00 tomorrow; 11:30 clashes and "Yes" takes the suggested 12:00.
            OnAfspraak(Sub(f)
                           ' 11:30 plus 30 minutes overlaps Jan's 11:00 to 12:00; the warning
                           ' suggests 12:00 and Yes moves the start there.
                           Find(Of A_Controls_Net.A_TextV3)(f, "txtStartTijd").Value = #11:30:00 AM#
                           AnswerMsgBox(DialogResult.Yes, texts)
                           PressF(f, 9)
                       End Sub)
            CType(h.Control, iucPlanningsModule).VB6_AddAppointment(Today.AddDays(1), -1, 1, 30)
            Assert.Contains("12:00", texts.Single())
            ' Read through the view so the user filter works; exactly one appointment of user 1
            ' starts at 12:00.
            Assert.Equal(1, Db.Scalar("SELECT COUNT(*) FROM View_PlanningAfspraak WHERE vpa_MonteurID = 1 AND vpa_StartTijd = @p0", Today.AddDays(1).AddHours(12)))
        End Using
    End Sub

    <Fact>
    Public Sub Find_F6OpensTheSearchOverThePlanningView()
        Using h As Host.HostForm = OpenHost("planning")
            Dim columns As String() = Nothing, rows As Integer = 0
            OnDialog(Function(f) TypeOf f Is JalvoVio.frmSearch,
                     Sub(f)
                         ' The visible columns' DataPropertyName values are lowercased so the
                         ' comparison ignores their case.
                         columns = Find(Of DataGridView)(f, "dgvSearchResults").Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).Select(Function(c) c.DataPropertyName.ToLower()).ToArray()
                         rows = Find(Of DataGridView)(f, "dgvSearchResults").Rows.Count
                         f.Close() ' the window's close box; F3 has no button here
                     End Sub)
            CType(h.Control, iucPlanningsModule).VB6_FKeyPressed(6)
            Assert.Equal(New String() {"vpa_starttijd", "vpa_afspraakid", "vpa_kenteken", "vpa_klantnaam", "vpa_werkordernr", "vpa_monteurnaam"}, columns)
            ' The host's branch (1) has appointments: the search shows them.
            Assert.True(rows > 0)
        End Using
    End Sub

    <Fact>
    Public Sub Settings_F9StoresAVastGegAndPlannableUsersThenCloses()
        Using h As Host.HostForm = OpenHost("onderhoud")
            Dim frm As Form = h.Control.Controls.OfType(Of frmOnderhoud)().First()
            ' The period field is stored as cfg_PlanningDuur; the first list item is Anna, who is
            ' gebr_UserId 4 in the demo data.
            Find(Of A_Controls_Net.A_TextV3)(frm, "atPeriod").Value = 45
            Find(Of ListView)(frm, "ListView1").Items(0).Checked = True ' Anna
            CType(h.Control, iucPlanningsModuleOnderhoud).VB6_FKeyPressed(9)
            ' Lets the save and the close that F9 starts run through before the asserts.
            Pump()
            Assert.Equal(45, Db.Scalar("SELECT cfg_PlanningDuur FROM AVastGeg"))
            Assert.Equal(True, Db.Scalar("SELECT gebr_Planbaar FROM Gebruikers WHERE gebr_UserId = 4"))
            ' F9 closes the form; the host allowed it through FormWantsToClose and closed too.
            Assert.True(h.IsDisposed OrElse Not h.Visible)
        End Using
        ' Puts back the values this test changed, since the class fixture's database is shared by
        ' all tests of the class.
        Db.Scalar("UPDATE Gebruikers SET gebr_Planbaar = 0 WHERE gebr_UserId = 4")
        Db.Scalar("UPDATE AVastGeg SET cfg_PlanningDuur = 60")
    End Sub

    <Fact>
    Public Sub Activities_NewActivityStoredInsideTheIucControl()
        Using h As Host.HostForm = OpenHost("activiteiten")
            Dim iuc As iucOnderhoudActiviteiten = CType(h.Control, iucOnderhoudActiviteiten)
            Dim frm As Form = h.Control.Controls.OfType(Of JALNOMEX_OnderhoudModules.frmOnderhoudActiviteiten)().First()
            iuc.VB6_FKeyPressed(8)
            Find(Of A_Controls_Net.A_TextV3)(frm, "txtNaam").Value = "Uitlijnen"
            ' F8 starts a new activity and F9 stores it, both sent through the control as the host
            ' would send them.
            iuc.VB6_FKeyPressed(9)
            Assert.Equal(1, Db.Scalar("SELECT COUNT(*) FROM PlanningActiviteit WHERE pact_Naam = 'Uitlijnen'"))
        End Using
    End Sub

    <Fact>
    Public Sub Com_OleColoursRedrawAndRegistration()
        Using h As Host.HostForm = OpenHost("planning")
            Dim iuc As iucPlanningsModule = CType(h.Control, iucPlanningsModule)
            ' OLE colours are ordered blue, green, red, so &HFF is pure red, and Color.Blue reads
            ' back as &HFF0000.
            iuc.BackgroundColor = &HFF ' OLE colours are &HBBGGRR
            Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), iuc.BackColor.ToArgb())
            iuc.ForeColor = Color.Blue
            Assert.Equal(&HFF0000, iuc.ForegroundColor)
            Dim key As String = "CLSID\{" & iucPlanningsModule.ClassId & "}"
            Dim register As Reflection.MethodInfo = GetType(iucPlanningsModule).GetMethod("Register", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
            ' Register and Unregister are non-public and static, so they are called by reflection;
            ' the first creates the CLSID key with its Control subkey under HKEY_CLASSES_ROOT and
            ' the second removes it.
            register.Invoke(Nothing, New Object() {GetType(iucPlanningsModule)})
            Assert.NotNull(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(key & "\Control"))
            GetType(iucPlanningsModule).GetMethod("Unregister", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, New Object() {GetType(iucPlanningsModule)})
            Assert.Null(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(key & "\Control"))
        End Using
    End Sub
End Class

''' <summary>The stand-in with the AutoFin schema and the host example's demo data, for the class.</summary>
Public Class PlanningDb
    Implements IDisposable

    ''' <summary>
    ''' Host and port with a comma between them, the form SqlClient takes as a data source.
    ''' </summary>
    Public ReadOnly Server As String
    Private ReadOnly StandIn As SqlServer.SqlServerStandIn
    ''' <summary>
    ''' A new file name per fixture, so separate runs do not share a database file.
    ''' </summary>
    Private ReadOnly File As String = IO.Path.Combine(IO.Path.GetTempPath(), "planning-" & Guid.NewGuid().ToString("N") & ".db")

    Public Sub New()
        Dim root As String = AppContext.BaseDirectory
        ' Walks up from the output folder to the folder that holds GarageSuite.sln, from where the
        ' schema and demo-data scripts are found.
        While Not IO.File.Exists(IO.Path.Combine(root, "GarageSuite.sln"))
            root = IO.Path.GetDirectoryName(root.TrimEnd(IO.Path.DirectorySeparatorChar))
        End While
        Dim schema As String = IO.Path.Combine(root, "JalvoVio", "src", "dbAutofin", "AutoFin.sql")
        StandIn = New SqlServer.SqlServerStandIn(File, schema)
        ' The schema runs before the demo data, which fills its tables.
        StandIn.RunScript(schema)
        StandIn.RunScript(IO.Path.Combine(root, "examples", "Host", "demo-data.sql"))
        Server = "127.0.0.1," & StandIn.Start(0)
        AutoFinFixture.FreshProgram()
    End Sub

    ''' <summary>Runs SQL on the stand-in with @p0, @p1... and returns the first value.</summary>
    Public Function Scalar(ByVal sql As String, ByVal ParamArray values As Object()) As Object
        ' Opens a new connection for each call and closes it on leaving, so no connection outlives
        ' the statement.
        Using cn As New SqlConnection("Data Source=" & Server & ";Initial Catalog=AutoFin;User ID=sa;Password=secret")
            cn.Open()
            Using cmd As New SqlCommand(sql, cn)
                For i As Integer = 0 To values.Length - 1
                    ' Values are bound by position as @p0, @p1 and so on, matching the names the
                    ' SQL passed in uses.
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops the server before the file is deleted.
        StandIn.Stop()
        AutoFinFixture.FreshProgram()
        IO.File.Delete(File)
    End Sub
End Class
