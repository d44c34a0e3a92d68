' Edits the planning settings and which users can be planned, using the data context given to the
' constructor. Load calls GetData, which fills the shared user and settings collections, puts the
' first settings record into the input controls and builds the user list view. The list-view
' handlers change user entries in place, matching list position to collection position. F9 runs
' StoreData, which copies the controls back into the first settings record and calls Submit before
' the form closes.
Imports AlneLio.PlanningsModule_GlobalFunctions

Public Class frmOnderhoud
    Inherits A_Controls_Net.DORDAZA_BaseForm

    Private WithEvents g_DC As JalvoVio.JalvoVio
    Private g_GF As New A_Controls_Net.A_GlobalFunctions
    Private m_Gebruikers As IEnumerable(Of JalvoVio.dbAutofin.Data.Gebruikers)
    Private m_AVastGeg As IEnumerable(Of JalvoVio.dbAutofin.Data.AVastGeg)
    Private m_Constants As JalvoVio.Constants

#Region "Initialization/form - code "

    Public Sub New(ByRef DC As JalvoVio.JalvoVio)
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()
        g_DC = DC
        ' The constants object reads the database name and connection string from the data
        ' context, so it is built after the context is stored; A_Control_Load hands it to
        ' FillConstants for each input control.
        m_Constants = New JalvoVio.Constants(g_DC.DatabaseName, "CConstanten", g_DC.ConnectionString)

    End Sub

    Public Sub frmOnderhoud_FKeyPressed(ByVal Button As A_Controls_Net.A_FkeysControl.at_FKeysEnum, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.FKeyPressed
        Select Case Button
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F12_ReturnPrevious
                Me.Close()
            Case A_Controls_Net.A_FkeysControl.at_FKeysEnum.F9_Store
                ' The store runs before Close, so if it throws the form stays open.
                StoreData()
                Me.Close()
        End Select
    End Sub

    Private Sub frmOnderhoud_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Set all controls and defaults
        Me.StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Blue
        '1. Here you can customize the FKeys.
        Me.FKeysControl.CaptionButton(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F9_Store, "F9 (Opslaan)")
        '2. This line sets which bypass-blocking keys AND the custom keys which must be visible
        Me.FKeysControl.CustomButtons = A_Controls_Net.A_FkeysControl.at_FKeysEnum.F9_Store Or A_Controls_Net.A_FkeysControl.at_FKeysEnum.F12_ReturnPrevious

        GetData()

    End Sub
#End Region

#Region "Get/Store/Remove/Clear/Set data "
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FillListView()
    End Sub

    Private Sub GetData()
        Dim rs As JalvoVio.JalvoVio.RecordStatus
        m_Gebruikers = g_DC.GetGebruiker(-1, False, rs)
        m_AVastGeg = g_DC.GetAVastGeg(rs)

        ' Only the first settings record is used; an empty result would fail here.
        atFromTime.Value = m_AVastGeg(0).cfg_PlanningStartTijd
        ' The period combo box is bound to its list first, so the stored period ID can then be
        ' selected.
        PopulatePeriodes(m_AVastGeg(0).cfg_PlanningPeriode)
        atPeriod.Value = m_AVastGeg(0).cfg_PlanningDuur
        atToTime.Value = m_AVastGeg(0).cfg_PlanningEindTijd
        acbWaarschwingOB.Value = m_AVastGeg(0).cfg_PlanningOverboekControle

        FillListView()
    End Sub

    Private Sub StoreData()
        Dim index As Integer = 0
        m_AVastGeg(index).cfg_PlanningDuur = atPeriod.Value
        ' Adds 1899 years to the control's date; a value in year 1 is stored in year 1900 with the
        ' same time of day.
        m_AVastGeg(index).cfg_PlanningEindTijd = CDate(atToTime.Value).AddYears(1899)
        m_AVastGeg(index).cfg_PlanningStartTijd = CDate(atFromTime.Value).AddYears(1899)
        m_AVastGeg(index).cfg_PlanningPeriode = acbPeriode.Value
        m_AVastGeg(index).cfg_PlanningOverboekControle = acbWaarschwingOB.Value
        g_DC.Submit(System.Data.Linq.ConflictMode.ContinueOnConflict, False)
    End Sub
#End Region

#Region "ListView "
    Private Sub FillListView()
        Me.ListView1.Items.Clear()
        Me.ImageList1.Images.Clear()

        For Each gebruiker In m_Gebruikers
            ImageList1.Images.Add(CreateImage(g_GF.ARGBStringToColor(gebruiker.gebr_Kleur)))
            ' Count - 1 is the image just added, so item i always uses image i, and both match
            ' entry i of m_Gebruikers, which ItemCheck and MouseClick rely on.
            With Me.ListView1.Items.Add(gebruiker.gebr_Naam, ImageList1.Images.Count - 1)
                ' Setting Checked can raise ItemCheck, which writes the same flag back to the
                ' matching user.
                .Checked = gebruiker.gebr_Planbaar
                .SubItems.Add(gebruiker.gebr_VolledigeNaam)
                .Tag = gebruiker.gebr_UserId
            End With
        Next
    End Sub

    ''' <summary>
    ''' Builds a 16x16 swatch filled with the colour. The border is drawn at 15x15 because
    ''' DrawRectangle covers one extra pixel, so pixels 0 to 15 stay inside the bitmap.
    ''' </summary>
    Private Function CreateImage(ByVal Color As Color) As Bitmap
        Dim img As New Bitmap(16, 16)
        Dim g As Graphics = Graphics.FromImage(img)
        Dim b As New SolidBrush(Color)
        g.FillRectangle(b, 0, 0, 16, 16)
        g.DrawRectangle(Pens.Black, 0, 0, 15, 15)
        b.Dispose()
        g.Dispose()
        Return img
    End Function

    Private Sub ListView1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.GotFocus
        StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Message
        StatusText = "Zet een vinkje bij gebruikers die u wilt kunnen inplannen"
    End Sub

    Private Sub ListView1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView1.ItemCheck
        ' NewValue is the state about to be applied, so the user's flag matches the check box
        ' after the click.
        m_Gebruikers(e.Index).gebr_Planbaar = e.NewValue = CheckState.Checked
    End Sub

    Private Sub ListView1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.LostFocus
        StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Blue
    End Sub

    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        ' Clicks within 20 pixels of the left edge do nothing here, so clicking the check box area
        ' does not open the colour dialog.
        If e.X > 20 Then
            If ListView1.SelectedItems.Count > 0 Then
                Dim index As Integer = ListView1.SelectedItems(0).Index
                ColorDialog1.Color = g_GF.ARGBStringToColor(m_Gebruikers(index).gebr_Kleur)
                If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    m_Gebruikers(index).gebr_Kleur = g_GF.ARGBColorToString(ColorDialog1.Color)
                    ' Replaces the image at the same index, so the item picks up the new swatch
                    ' after Refresh.
                    ImageList1.Images(index) = CreateImage(ColorDialog1.Color)
                    ListView1.Refresh()
                End If
            End If
        End If
    End Sub

    Private Sub ListView1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Resize
        ' The second column fills the remaining width minus 6 pixels; a 300-pixel list with a
        ' 100-pixel first column gives 194.
        ListView1.Columns(1).Width = ListView1.Width - ListView1.Columns(0).Width - 6
    End Sub

#End Region

#Region "Text/Checkbox controls "

    Private Sub A_Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles atToTime.Load, atPeriod.Load, atFromTime.Load, acbPeriode.Load, acbWaarschwingOB.Load
        FillConstants(m_Constants, sender)
    End Sub

    Private Sub atText_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles atToTime.Validated, atPeriod.Validated, atFromTime.Validated
        StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Blue
    End Sub

    Private Sub aText_ValidationError(ByVal Message As String) Handles atToTime.ValidationError, atPeriod.ValidationError, atFromTime.ValidationError
        ' Red status with the message stays until the control passes validation, which sets it
        ' back to blue.
        StatusMode = A_Controls_Net.DORDAZA_BaseForm.StatusModes.Red
        StatusText = Message
    End Sub

#End Region

#Region "Periodes "

    Private Sub PopulatePeriodes(ByVal SelectedID As Integer)

        Dim Ds As New DataSet
        ' The first table of the embedded XML must have ID and Description columns for the
        ' bindings below.
        g_GF.GetXMLfromResource(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("AlneLio.Periodes.xml"), Ds)
        acbPeriode.DataSource = Ds.Tables(0)
        acbPeriode.DisplayMember = "Description"
        acbPeriode.ValueMember = "ID"

        acbPeriode.Value = SelectedID
        ' If the stored ID matches no row, nothing is selected, so the selection falls back to ID
        ' 10.
        If acbPeriode.SelectedIndex < 0 Then
            acbPeriode.SelectedValue = 10
        End If
        acbPeriode.Enabled = True
    End Sub


#End Region
End Class
