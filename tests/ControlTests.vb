Imports A_Controls_Net
Imports System.Globalization
Imports System.Threading
Imports FK = A_Controls_Net.A_FkeysControl.at_FKeysEnum

''' <summary>
''' The controls of AControlsNet on a real DORDAZA_BaseForm, shown under Xvfb and typed into, in the
''' nl-NL culture the Dutch program runs in.
''' </summary>
Public Class ControlTests
    Implements IDisposable
    ''' <summary>
    ''' Captured when the instance is built, before the constructor body switches the thread to
    ''' nl-NL, so Dispose can put back whatever culture the test runner had.
    ''' </summary>
    Private ReadOnly oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
    Private form As DORDAZA_BaseForm
    Private exitBox As TextBox

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so every test runs in
    ''' nl-NL and the culture is restored after each one.
    ''' </summary>
    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("nl-NL")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is Nothing in a test that never called ShowForm. Otherwise it is closed and
        ' disposed, so a form shown by one test does not outlive it.
        If form IsNot Nothing Then form.Close() : form.Dispose()
        Thread.CurrentThread.CurrentCulture = oldCulture
    End Sub

    ''' <summary>Shows a base form with the controls and a plain box to move the focus to.</summary>
    Private Sub ShowForm(ParamArray controls() As Control)
        ' The tested controls and the exit box are stacked inside this 600 by 500 form.
        form = New DORDAZA_BaseForm() With {.Height = 500, .Width = 600}
        Dim top As Integer = 10
        exitBox = New TextBox()
        ' The exit box is added last, so it sits below the tested controls. Each control is placed
        ' 10 pixels below the previous one and widened to at least 300. For example, a first
        ' control 20 high at top 10 puts the next one at top 40.
        For Each c As Control In controls.Concat({exitBox})
            c.Top = top : c.Left = 10
            If c.Width < 300 Then c.Width = 300
            top += c.Height + 10
            form.Controls.Add(c)
        Next
        ' The form is shown, activated and pumped before any typing, so the keys sent later reach
        ' this form and the control that has just been focused.
        form.Show()
        form.Activate()
        Pump()
    End Sub

    ''' <summary>
    ''' Five rounds of DoEvents with 20 ms sleeps, about 100 ms in all, give queued key, focus and
    ''' layout messages time to be handled before a test asserts.
    ''' </summary>
    Private Shared Sub Pump()
        For i = 1 To 5
            Application.DoEvents()
            Thread.Sleep(20)
        Next
    End Sub

    Private Shared Sub TypeInto(control As Control, keys As String)
        ' The focus change is handled first, so the keys sent next go to this control.
        control.Focus()
        Application.DoEvents()
        SendKeys.SendWait(keys)
        Pump()
    End Sub

    ''' <summary>A real X key press (Mono's SendKeys sends "{F6}" as the letter u).</summary>
    Private Shared Sub PressKey(control As Control, key As String)
        control.Focus()
        Application.DoEvents()
        ' The key is sent through xdotool without a shell. Waiting for the process to exit means
        ' the key has been sent before the pump runs.
        Using p = Process.Start(New ProcessStartInfo("xdotool", "key " & key) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Pump()
    End Sub

    ''' <summary>
    ''' Focus moves to the plain box, so the tested control loses focus. The tests assert formatting
    ''' and validation only after this call.
    ''' </summary>
    Private Sub LeaveField()
        exitBox.Focus()
        Pump()
    End Sub

    Private Shared Function Child(Of T As Class)(parent As Control, name As String) As T
        ' Find searches all descendants, and Single throws unless exactly one child has the name.
        ' TryCast gives Nothing when that child is not a T.
        Return TryCast(parent.Controls.Find(name, True).Single(), T)
    End Function

    <Fact>
    Public Sub NumericTextTakesOnlyDigitsAndGivesANumber()
        Dim txt As New A_TextV3() With {.ControlStyle = Enums.ControlStyles.Numeric}
        ShowForm(txt)
        ' The letters are typed among the digits. Only 1, 2 and 3 are expected to be kept, giving
        ' 123.
        TypeInto(txt, "1a2b3")
        LeaveField()
        Assert.Equal(123.0, CDbl(txt.Value))
    End Sub

    <Fact>
    Public Sub DateTextGivesTheDutchDate()
        Dim txt As New A_TextV3() With {.ControlStyle = Enums.ControlStyles.DateField}
        ShowForm(txt)
        ' Digits only, with no separators typed. The control is expected to read them as day,
        ' month and year and to show them with dashes.
        TypeInto(txt, "25122024")
        LeaveField()
        Assert.Equal(New Date(2024, 12, 25), CDate(txt.Value))
        Assert.Equal("25-12-2024", txt.Text)
    End Sub

    <Fact>
    Public Sub TimeTextGivesTheTime()
        Dim txt As New A_TextV3() With {.ControlStyle = Enums.ControlStyles.TimeField}
        ShowForm(txt)
        TypeInto(txt, "1430")
        LeaveField()
        ' Only the time of day is compared, because the date part of the value is not defined by
        ' what was typed.
        Assert.Equal(New TimeSpan(14, 30, 0), CDate(txt.Value).TimeOfDay)
        Assert.Equal("14:30", txt.Text)
    End Sub

    <Fact>
    Public Sub LicencePlateTextIsShownInGroups()
        Dim txt As New A_TextV3() With {.ControlStyle = Enums.ControlStyles.License_Plate}
        ShowForm(txt)
        TypeInto(txt, "12AB34")
        LeaveField()
        Assert.Equal("12-AB-34", txt.Text)
    End Sub

    <Fact>
    Public Sub ValueAboveMaxRaisesValidationErrorAndIsClamped()
        ' With bounds 1 to 10, the typed 15 is above the maximum.
        Dim txt As New A_TextV3() With {.ControlStyle = Enums.ControlStyles.Numeric, .UseMinMax = True, .MinValue = 1, .MaxValue = 10}
        Dim message As String = Nothing
        AddHandler txt.ValidationError, Sub(m) message = m
        ShowForm(txt)
        TypeInto(txt, "15")
        LeaveField()
        ' The message names the bounds from MinValue and MaxValue. The value is expected to be set
        ' to 10, yet the error flag stays set.
        Assert.Equal("Ongeldige waarde (Geldige waarde: 1 t/m 10)", message)
        Assert.Equal(10.0, CDbl(txt.Value))
        Assert.True(txt.FieldContainsError)
    End Sub

    <Fact>
    Public Sub UnreadableTimeRaisesValidationErrorAndClearsTheValue()
        Dim txt As New A_TextV3() With {.ControlStyle = Enums.ControlStyles.TimeField}
        Dim message As String = Nothing
        AddHandler txt.ValidationError, Sub(m) message = m
        ShowForm(txt)
        ' "99" cannot be read as a time, so the field is expected to be marked as an error with
        ' the error icon.
        TypeInto(txt, "99")
        LeaveField()
        Assert.Equal("Ongeldige tijd", message)
        Assert.True(txt.FieldContainsError)
        Assert.Equal(IconTypes.Error, txt.IconType)
    End Sub

    <Fact>
    Public Sub CapsStyleAndCustomFilterChangeWhatIsTyped()
        Dim caps As New A_TextV3() With {.ControlStyle = Enums.ControlStyles.Chars_Only_To_CAPS}
        Dim custom As New A_TextV3() With {.ControlStyle = Enums.ControlStyles.Custom_FilterString, .FilterString = "x", .FilterStringMode = Enums.FilterStringModes.Characters_Forbidden}
        ShowForm(caps, custom)
        TypeInto(caps, "ab1c")
        ' Both x and X are expected to be dropped from "axbX", so the forbidden characters are
        ' matched without regard to case. In the caps box, the digit 1 is dropped and the letters
        ' are raised.
        TypeInto(custom, "axbX")
        LeaveField()
        Assert.Equal("ABC", caps.Text)
        Assert.Equal("ab", custom.Text)
    End Sub

    <Fact>
    Public Sub ClearedErrorFallsBackToTheMandatoryIcon()
        Dim txt As New A_TextV3()
        ShowForm(txt)
        ' The flags are set in code, without typing. While both are set, the error icon is
        ' expected to win.
        txt.FieldMandatory = True
        txt.FieldContainsError = True
        Assert.Equal(IconTypes.Error, txt.IconType)
        txt.FieldContainsError = False
        Assert.Equal(IconTypes.Mandatory, txt.IconType)
        ' After the error is cleared, the icon picture is expected to still hold an image, now the
        ' one for mandatory.
        Assert.NotNull(Child(Of PictureBox)(txt, "pbIcon").Image)
    End Sub

    <Fact>
    Public Sub FKeysByButtonAndByKeyRaiseFKeyPressed()
        Dim txt As New A_TextV3()
        ShowForm(txt)
        Dim got As New List(Of FK)
        Dim args As New List(Of KeyEventArgs)
        AddHandler form.FKeyPressed, Sub(b, e)
                                         got.Add(b) : args.Add(e)
                                     End Sub
        ' The bar's buttons are set before cmdF9 is clicked.
        form.FKeysControl.CustomButtons = FK.Delete Or FK.Save
        Child(Of Button)(form.FKeysControl, "cmdF9").PerformClick()
        PressKey(txt, "F6")
        PressKey(txt, "F12")
        ' Expected order: the clicked button first, then the two keys in the order they were
        ' pressed.
        Assert.Equal({FK.F9, FK.F6, FK.F12}, got.ToArray())
        ' A click is expected to pass the bar's own KeyArgs. The F6 key press is expected to pass
        ' Nothing.
        Assert.Same(form.FKeysControl.KeyArgs, args(0))
        Assert.Null(args(1))
    End Sub

    <Fact>
    Public Sub EnterIsRaisedOnlyOnTheFormWithTheFocus()
        ' The other base form is shown first. ShowForm then opens and activates the tested form,
        ' so two base forms are open when Return is pressed.
        Using other As New DORDAZA_BaseForm()
            other.Show()
            Dim txt As New A_TextV3()
            ShowForm(txt)
            Dim got As New List(Of DORDAZA_BaseForm)
            AddHandler form.SpecialKeyPressed, Sub(k) got.Add(form)
            AddHandler other.SpecialKeyPressed, Sub(k) got.Add(other)
            PressKey(txt, "Return")
            ' Only the form that holds the focus is expected to raise SpecialKeyPressed.
            Assert.Equal({form}, got.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub CustomButtonsAndCaptionsChooseTheVisibleButtons()
        ' With no controls passed, the form holds only the exit box.
        ShowForm()
        Dim bar = form.FKeysControl
        ' A query, so it reads the panel again each time it is enumerated.
        Dim visible = Child(Of Panel)(bar, "Panel").Controls.Cast(Of Control)().Where(Function(c) c.Visible).OrderBy(Function(c) c.Left)
        ' A fresh base form shows F4 and F6 only.
        Assert.Equal({"cmdF4", "cmdF6"}, visible.Select(Function(c) c.Name).ToArray())
        bar.CustomButtons = FK.F3Einde Or FK.F8_TOEVOEGEN
        bar.CaptionButton(FK.F8, "F8 (Nieuw)")
        ' Two flags are passed at once, and the test expects the caption to be ignored: cmdF3
        ' keeps its own text.
        bar.CaptionButton(FK.F1 Or FK.F3, "ignored")
        ' Pumped so that the bar's new layout is applied before the positions are read.
        Pump()
        Assert.Equal({"cmdF3", "cmdF8"}, visible.Select(Function(c) c.Name).ToArray())
        ' The visible buttons are expected to be packed from the left, at 4 and 103, whichever
        ' buttons they are.
        Assert.Equal({4, 103}, visible.Select(Function(c) c.Left).ToArray())
        Assert.Equal("F8 (Nieuw)", Child(Of Button)(bar, "cmdF8").Text)
        Assert.Equal("F3 (Veld terug)", Child(Of Button)(bar, "cmdF3").Text)
        ' Zero hides every button. This is checked straight away, without pumping.
        bar.CustomButtons = 0
        Assert.Empty(Child(Of Panel)(bar, "Panel").Controls.Cast(Of Control)().Where(Function(c) c.Visible))
    End Sub

    <Fact>
    Public Sub StatusModeShowsIconColourAndTextAndClearEmptiesIt()
        ShowForm()
        ' The status label is found on the form's only StatusStrip. Single throws if there is none
        ' or more than one.
        Dim lbl = form.Controls.OfType(Of StatusStrip)().Single().Items("lblStatus")
        form.StatusText = "Niet gevonden"
        ' The text is set before the mode. Error mode is expected to add an icon and dark red text
        ' while keeping the text.
        form.StatusMode = DORDAZA_BaseForm.StatusModes.Error_Modus
        Assert.NotNull(lbl.Image)
        Assert.Equal(Color.DarkRed, lbl.ForeColor)
        Assert.Equal("Niet gevonden", lbl.Text)
        ' Clear is expected to remove the icon and empty StatusText as well.
        form.StatusMode = DORDAZA_BaseForm.StatusModes.Clear
        Assert.Null(lbl.Image)
        Assert.Equal("", form.StatusText)
    End Sub

    <Fact>
    Public Sub RecurrenceSelectorGivesBackTheSettingsItWasGiven()
        Dim sel As New A_DatumHerhaalSelector()
        ShowForm(sel)
        sel.StartDate = New Date(2024, 3, 15)
        sel.EndDate = New Date(2024, 12, 31)
        sel.Reocurring = True
        Dim P = A_DatumHerhaalSelector.PerPeriods.Dag, N = A_DatumHerhaalSelector.EveryNths.PerPeriod
        ' One setting per period kind: day, week, month and year, some with weekdays and an
        ' every-nth choice.
        Dim cases As A_DatumHerhaalSelector.RepeatSettings() = {
            New A_DatumHerhaalSelector.RepeatSettings With {.PerPeriod = P, .Period = 3},
            New A_DatumHerhaalSelector.RepeatSettings With {.PerPeriod = A_DatumHerhaalSelector.PerPeriods.Week, .Period = 2, .OnMonday = True, .OnFriday = True},
            New A_DatumHerhaalSelector.RepeatSettings With {.PerPeriod = A_DatumHerhaalSelector.PerPeriods.Maand, .Period = 2, .EveryNth = A_DatumHerhaalSelector.EveryNths.Third, .OnWednesday = True},
            New A_DatumHerhaalSelector.RepeatSettings With {.PerPeriod = A_DatumHerhaalSelector.PerPeriods.Jaar, .Period = 5, .EveryNth = A_DatumHerhaalSelector.EveryNths.Last, .OnSunday = True}}
        For Each s In cases
            ' Each setting is written, pumped so the control's own events run, and read back. It
            ' is expected to compare equal to what was given.
            sel.ReoccurenceSettings = s
            Pump()
            Assert.Equal(s, sel.ReoccurenceSettings)
        Next
        ' Changing the repeat settings is expected to leave the dates and the repeat flag as they
        ' were set.
        Assert.Equal(New Date(2024, 3, 15), sel.StartDate)
        Assert.Equal(New Date(2024, 12, 31), sel.EndDate)
        Assert.True(sel.Reocurring)
    End Sub

    <Fact>
    Public Sub RecurrenceSelectorYearlyOnAFixedDateFollowsTheStartDate()
        Dim sel As New A_DatumHerhaalSelector()
        ShowForm(sel)
        sel.StartDate = New Date(2024, 3, 15)
        ' Yearly, every year, with no every-nth choice, so a fixed date in the year is used.
        sel.ReoccurenceSettings = New A_DatumHerhaalSelector.RepeatSettings With {.PerPeriod = A_DatumHerhaalSelector.PerPeriods.Jaar, .Period = 1}
        Dim moved As Date
        AddHandler sel.StartDateChanged, Sub(d) moved = d
        ' Setting the day field is expected to move the start date to 20 March and to raise
        ' StartDateChanged with it.
        Child(Of A_TextV3)(sel, "tbJaar_Dag").Value = 20
        Assert.Equal(A_DatumHerhaalSelector.EveryNths.PerPeriod, sel.ReoccurenceSettings.EveryNth)
        Assert.Equal(New Date(2024, 3, 20), moved)
        Assert.Equal(New Date(2024, 3, 20), sel.StartDate)
        ' 30 February gives the last day of February.
        Child(Of A_ComboBox)(sel, "cbJaar_Maand1").Value = 2
        ' The month is set to February first. Day 30 does not exist in February 2024, so the last
        ' day, the 29th of that leap year, is expected.
        Child(Of A_TextV3)(sel, "tbJaar_Dag").Value = 30
        Assert.Equal(New Date(2024, 2, 29), sel.StartDate)
    End Sub

    <Fact>
    Public Sub OldTextControlPadsDecimalsAndGivesTheNumber()
        ' The older text control is numeric with two decimals and a Double data type.
        Dim txt As New A_Text() With {.Style = A_Text.at_A_TextStyles.Numeric, .NrOfDecimals = 2, .DataType = TypeCode.Double}
        ShowForm(txt)
        TypeInto(txt, "12,5")
        LeaveField()
        ' Typed with a comma in nl-NL, the value is expected to be 12.5 and shown padded to two
        ' decimals with a point.
        Assert.Equal("12.50", txt.Text)
        Assert.Equal(12.5, CDbl(txt.Waarde))
    End Sub

    <Fact>
    Public Sub OldTextControlTakesAYearDigitTypedOnTheSeparatorAfterTheMonth()
        Dim txt As New A_Text() With {.Style = A_Text.at_A_TextStyles.DateField}
        ShowForm(txt)
        TypeInto(txt, "1503")
        ' After "1503" the text begins "15-03-". Index 5 is the dash after the month, so the caret
        ' sits on that separator.
        txt.TxtBox.SelectionStart = 5
        SendKeys.SendWait("2")
        Pump()
        ' The digit typed on the separator is expected to land in the year, giving 2000.
        Assert.Equal("15-03-2000", txt.Text)
    End Sub

    <Fact>
    Public Sub TextNewTakesInputAndShowsErrorOverMandatory()
        Dim txt As New A_TextNew() With {.VerplichtVeld = True}
        ShowForm(txt)
        ' The mandatory flag alone is expected to give the yellow background before any typing.
        Assert.Equal(Color.FromArgb(255, 255, 235, 61), txt.BackColor)
        Dim box = Child(Of MaskedTextBox)(txt, "MaskedTextBox1")
        TypeInto(box, "abc")
        Assert.Equal("abc", box.Text)
        ' After typing, the inner box is expected to turn a lighter yellow.
        Assert.Equal(Color.FromArgb(255, 255, 246, 141), box.BackColor)
        txt.FoutieveIngave = True
        ' The mandatory flag is set again after the error flag, to show that the error red still
        ' wins.
        txt.VerplichtVeld = True
        Assert.Equal(Color.FromArgb(255, 224, 0, 0), txt.BackColor)
        txt.FoutieveIngave = False
        ' Clearing the error is expected to bring back the mandatory yellow.
        Assert.Equal(Color.FromArgb(255, 255, 235, 61), txt.BackColor)
    End Sub

    <Fact>
    Public Sub ComboBoxSelectsByValueAndByKey()
        Dim cb As New A_ComboBox() With {.DataSource = New TorbeZo.Testing.TestDataTable(), .ValueMember = "ItemID", .DisplayMember = "Description"}
        Dim changes As New List(Of Object)
        ShowForm(cb)
        ' The handler is added after the box is shown, so only the two changes made below are
        ' counted.
        AddHandler cb.SelectionChanged, Sub(i, item, v) changes.Add(v)
        ' Value 3 is expected at index 2, the row described as Peach.
        cb.Value = 3
        Assert.Equal(2, cb.SelectedIndex)
        Assert.Equal("Peach", CStr(DirectCast(cb.SelectedItem, Data.DataRowView)("Description")))
        ' The Down key is expected to move to the next row, value 4, and to raise a second
        ' SelectionChanged.
        PressKey(cb, "Down")
        Assert.Equal(4, CInt(cb.Value))
        Assert.Equal({3, 4}, changes.Select(Function(v) CInt(v)).ToArray())
    End Sub

    <Fact>
    Public Sub CheckboxToggledBySpaceRaisesCheckStateChanged()
        Dim chk As New A_Checkbox()
        Dim states As New List(Of Boolean)
        ' The handler is added before the form is shown, and the test expects only the two changes
        ' below.
        AddHandler chk.CheckStateChanged, Sub(s, c) states.Add(c)
        ShowForm(chk)
        TypeInto(chk, " ")
        Assert.True(chk.Value)
        ' Setting the value in code is expected to raise CheckStateChanged too, giving True and
        ' then False.
        chk.Value = False
        Assert.Equal({True, False}, states.ToArray())
    End Sub

    <Fact>
    Public Sub LabelFormatsItsValueAndShowsTheEmptyMask()
        Dim lbl As New A_LabelV3() With {.ControlStyle = Enums.ControlStyles.License_Plate}
        ShowForm(lbl)
        Dim output = Child(Of Label)(lbl, "lblOutput")
        ' The license-plate style is expected to group the value's characters with dashes.
        lbl.Value = "12AB34"
        Assert.Equal("12-AB-34", output.Text)
        lbl.Value = DBNull.Value
        ' DBNull is expected to show "<>" rather than an empty label.
        Assert.Equal("<>", output.Text)
    End Sub
End Class
