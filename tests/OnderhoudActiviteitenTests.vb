Imports A_Controls_Net
Imports JALNOMEX_OnderhoudModules

''' <summary>frmOnderhoudActiviteiten as a form of its own under Xvfb, driven by keys (job 13).</summary>
<Collection("AutoFin")>
Public Class OnderhoudActiviteitenTests
    ''' <summary>
    ''' The shared collection fixture; the activity rows are inserted and read back with raw SQL
    ''' through it, apart from the form.
    ''' </summary>
    Private ReadOnly db As AutoFinFixture

    Public Sub New(fixture As AutoFinFixture)
        db = fixture
    End Sub

    ''' <summary>
    ''' Reads the name straight from the table; the ?(0) gives Nothing once the row is gone, which
    ''' the delete test asserts.
    ''' </summary>
    Private Function Naam(id As Integer) As Object
        Dim cmd As New TorbeZo.AttSqlCommand("SELECT pact_Naam FROM PlanningActiviteit WHERE pact_ActiviteitID = @id", False, db.ConnectionString)
        cmd.AddSqlParameter("@id", id)
        Return cmd.GetFirstDataRow()?(0)
    End Function

    <Fact>
    Public Sub IdAndEnterLoadsThenChangeAndF9SavesAndF4CancelsAndCloses()
        db.Exec("INSERT INTO PlanningActiviteit (pact_Naam, pact_Omschrijving) VALUES ('Wassen', 'Auto wassen')")
        ' The new row's id is read back as the highest id in the table.
        Dim id = CInt(db.Scalar("SELECT MAX(pact_ActiviteitID) FROM PlanningActiviteit"))
        Using frm As New frmOnderhoudActiviteiten(db.DC)
            Dim naamBox = Find(Of A_TextV3)(frm, "txtNaam"), instellingen = Find(Of GroupBox)(frm, "gbInstellingen")
            ' The steps are listed in the order the keys reach the open dialog; each step's
            ' asserts check what the keys of the step before did.
            Drive(Sub() frm.ShowDialog(),
                  Sub() Press("F5"),                            ' nothing loaded: nothing to delete
                  Sub()
                      Type(CStr(id))
                      Press("Return")
                  End Sub,
                  Sub()
                      ' Loading an id enables the settings group; after a save it is disabled
                      ' again and the form is back at the id lookup.
                      Assert.True(instellingen.Enabled)
                      Assert.Equal("Wassen", naamBox.Value)
                      Assert.Equal("Auto wassen", Find(Of A_TextV3)(frm, "txtOmschrijving").Value)
                      ' End puts the caret after "Wassen", so typing appends and the name becomes
                      ' "Wassenstraat"; Tab leaves the field before F9 saves.
                      Press("End") : Type("straat") : Press("Tab", "F9")
                  End Sub,
                  Sub()
                      Assert.Equal("Wassenstraat", Naam(id))
                      Assert.False(instellingen.Enabled)
                      Type(CStr(id)) : Press("Return")
                  End Sub,
                  Sub() Press("F4"),
                  Sub()
                      Assert.False(instellingen.Enabled)       ' F4 in an edit cancels it
                      ' The cancel empties the name box but keeps the form open; the unknown id
                      ' 999 then only sets the status text.
                      Assert.Equal("", naamBox.Text)
                      Assert.True(frm.Visible)
                      Type("999") : Press("Return")
                  End Sub,
                  Sub()
                      Assert.Equal("Activiteit niet gevonden", frm.StatusText)
                      Press("F4")                               ' F4 in lookup closes the form (else Drive fails)
                  End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub F8NewRefusesAnEmptyNameF9SavesF6FindsAndF5DeletesAfterYes()
        ' Counted before F8, so the +1 below shows that exactly one row was added.
        Dim before = CInt(db.Scalar("SELECT COUNT(*) FROM PlanningActiviteit"))
        Using frm As New frmOnderhoudActiviteiten(db.DC)
            Dim id As Integer
            Drive(Sub() frm.ShowDialog(),
                  Sub() Press("F8"),
                  Sub()
                      Assert.Equal("Een nieuwe activiteit toevoegen", frm.StatusText)
                      ' F9 on an empty new record saves nothing and only sets the status text.
                      Press("F9")
                  End Sub,
                  Sub()
                      Assert.Equal("De activiteitnaam is verplicht", frm.StatusText)
                      Type("Uitlijnen") : Press("Tab") : Type("Sporing uitlijnen") : Press("Tab", "F9")
                  End Sub,
                  Sub()
                      Assert.Equal(before + 1, CInt(db.Scalar("SELECT COUNT(*) FROM PlanningActiviteit")))
                      id = CInt(db.Scalar("SELECT MAX(pact_ActiviteitID) FROM PlanningActiviteit"))
                      Assert.Equal("Uitlijnen", Naam(id))
                      Press("F6")
                  End Sub,
                  Sub()
                      Assert.IsType(Of JalvoVio.frmSearch)(Form.ActiveForm)
                      ' In the search form ctrl+a selects the existing text so typing replaces it,
                      ' F6 searches, and F9 in the next step takes the match back into the form.
                      Press("ctrl+a") : Type("uitlijn") : Press("F6")
                  End Sub,
                  Sub() Press("F9"),
                  Sub()
                      Assert.Equal("Uitlijnen", Find(Of A_TextV3)(frm, "txtNaam").Value)
                      Assert.Equal("Sporing uitlijnen", Find(Of A_TextV3)(frm, "txtOmschrijving").Value)
                      Press("F5")
                  End Sub,
                  Sub() Answer("Yes"),
                  Sub()
                      ' After Yes the row is gone and the selection group is enabled again, ready
                      ' for the next id.
                      Assert.Null(Naam(id))
                      Assert.True(Find(Of GroupBox)(frm, "gbSelectie").Enabled)
                      Press("F5", "F4")                         ' F5 in lookup asks nothing; F4 closes
                  End Sub)
        End Using
    End Sub
End Class
