Imports JalvoVio

''' <summary>frmSearch shown under Xvfb and driven by keys and clicks (job 12).</summary>
<Collection("AutoFin")>
Public Class SearchFormTests
    ''' <summary>
    ''' Given by xUnit through the "AutoFin" collection; DC goes to each form, while Exec and Scalar
    ''' run SQL against the same database the form searches, so rows added mid-test show up in the
    ''' grid once it reloads.
    ''' </summary>
    Private ReadOnly db As AutoFinFixture

    Public Sub New(fixture As AutoFinFixture)
        db = fixture
    End Sub

    <Fact>
    Public Sub TableSearchOnStarTermsWithTitlesFromTheConstantsAndEnterToSelect()
        Using frm As New frmSearch(db.DC)
            Dim raised As DataRow = Nothing, result As DataRow = Nothing
            ' The event is captured apart from the ByRef result so the end of the test can check
            ' that both hand over the very same row.
            AddHandler frm.SearchResult, Sub(r) raised = r
            Dim grid = Find(Of DataGridView)(frm, "dgvSearchResults")
            ' Two terms joined by a star and written in mixed case are expected to give two rows;
            ' the remaining arguments are no fixed filter, sort column 1 ascending, and result,
            ' which is filled when the dialog closes.
            Drive(Sub() frm.ShowDialog("PlanningActiviteit", {"pact_ActiviteitID", "pact_naam", "pact_omschrijving"}, {"pact_ActiviteitID"},
                                       {"pact_naam", "pact_omschrijving"}, "apk*ZIEK", Nothing, 1, System.ComponentModel.ListSortDirection.Ascending, result),
                  Sub()
                      Assert.Equal(2, grid.Rows.Count)
                      Assert.Equal("2 items gevonden", frm.StatusText)
                      ' Titles come from the settings table rather than the raw field names, and
                      ' the ID column is right-aligned with six digits, so ID 1 reads as 000001.
                      Assert.Equal({"Nummer", "Activiteit", "omschrijving"}, grid.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText))
                      Assert.Equal(DataGridViewContentAlignment.MiddleRight, grid.Columns(0).DefaultCellStyle.Alignment)
                      Assert.Equal("000001", grid.Rows(0).Cells(0).FormattedValue)
                      ' Ctrl+A selects the old text so typing replaces it, and Return runs the new
                      ' search.
                      Press("ctrl+a") : Type("keur") : Press("Return")
                  End Sub,
                  Sub()
                      Assert.Equal("1 item gevonden", frm.StatusText)
                      ' A search that finds rows hands focus to the grid, so the next Return picks
                      ' the current row instead of searching again.
                      Assert.True(grid.Focused)
                      Press("Return")
                  End Sub)
            Assert.Equal("APK", result("pact_naam"))
            Assert.Same(result, raised)
        End Using
    End Sub

    <Fact>
    Public Sub ViewSearchKeepsTheFixedBranchWithShowAllF6AndDoubleClick()
        ' One matching appointment per branch: only the branch-1 row may show, which proves the
        ' fixed condition is applied alongside the search text.
        db.Exec("INSERT INTO PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_StartTijd, pa_TijdsDuur, pa_Opmerking) VALUES (1, 1001, '2024-05-06 09:00:00', 60, 'remmen zoeken')
INSERT INTO PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_StartTijd, pa_TijdsDuur, pa_Opmerking) VALUES (2, 1002, '2024-05-06 09:00:00', 60, 'remmen elders')")
        ' Counted at call time, so the expected count includes the row inserted later in the test.
        Dim inBranch = Function() CInt(db.Scalar("SELECT COUNT(*) FROM View_PlanningAfspraak WHERE vpa_Filiaalnr = 1"))
        Using frm As New frmSearch(db.DC)
            Dim result As DataRow = Nothing
            Dim grid = Find(Of DataGridView)(frm, "dgvSearchResults")
            Drive(Sub() frm.ShowDialog("View_PlanningAfspraak", {"vpa_afspraakid", "vpa_kenteken", "vpa_klantnaam"},
                                       {"vpa_kenteken", "vpa_opmerkingalgemeen"}, "remmen", {"vpa_Filiaalnr=1"}, 0, System.ComponentModel.ListSortDirection.Descending, result),
                  Sub()
                      Assert.Equal(1, grid.Rows.Count)      ' the other branch's "remmen" is not shown
                      Assert.Equal("Kenteken", grid.Columns(1).HeaderText)
                      Assert.Equal("@@-@@-@@", grid.Columns(1).DefaultCellStyle.Format)
                      Assert.Equal(DataGridViewContentAlignment.MiddleCenter, grid.Columns(1).DefaultCellStyle.Alignment)
                      ' Show all is expected to clear the search text and list every row of branch
                      ' 1, with the fixed condition still holding.
                      Click(Find(Of Button)(frm, "btnShowAll"))
                  End Sub,
                  Sub()
                      Assert.Equal(inBranch(), grid.Rows.Count)
                      Assert.Equal("", Find(Of TextBox)(frm, "txtSearch").Text)
                      db.Exec("INSERT INTO PlanningAfspraak (pa_Filiaal, pa_StartTijd, pa_Opmerking) VALUES (1, '2024-05-07 09:00:00', 'nieuw')")
                      Press("F6")
                  End Sub,
                  Sub()
                      Assert.Equal(inBranch(), grid.Rows.Count)
                      ' Two clicks 60 pixels in, halfway down the first data row below the header
                      ' band, select that row.
                      Click(grid, 2, New Point(60, grid.ColumnHeadersHeight + grid.Rows(0).Height \ 2))
                  End Sub)
            Assert.NotNull(result)
            Assert.Equal(grid.Rows(0).Cells(0).Value, result("vpa_afspraakid"))
        End Using
    End Sub

    <Fact>
    Public Sub F9SelectsAndF3LeavesWithoutResult()
        ' A fresh form per key: F9 takes the current row, and F3 closes the form leaving result
        ' Nothing.
        For Each key In {"F9", "F3"}
            Using frm As New frmSearch(db.DC)
                Dim result As DataRow = Nothing
                Drive(Sub() frm.ShowDialog("PlanningActiviteit", {"pact_naam"}, "Ziek", result), Sub() Press(key))
                If key = "F9" Then Assert.Equal("Ziek", result("pact_naam")) Else Assert.Null(result)
            End Using
        Next
    End Sub
End Class
