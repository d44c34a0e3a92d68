<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAfspraak
    Inherits A_Controls_Net.DORDAZA_BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbAfspraak = New System.Windows.Forms.GroupBox()
        Me.txtDatum = New A_Controls_Net.A_TextV3()
        Me.txtStartTijd = New A_Controls_Net.A_TextV3()
        Me.txtDuur = New A_Controls_Net.A_TextV3()
        Me.cbMonteur = New A_Controls_Net.A_ComboBox()
        Me.txtWerkorder = New A_Controls_Net.A_TextV3()
        Me.lblWerkorderInfo = New A_Controls_Net.A_LabelV3()
        Me.cbActiviteit = New A_Controls_Net.A_ComboBox()
        Me.txtOpmerking = New A_Controls_Net.A_TextV3()
        Me.txtOpmerkingMonteur = New A_Controls_Net.A_TextV3()
        Me.gbHerhaling = New System.Windows.Forms.GroupBox()
        Me.dhsHerhaling = New A_Controls_Net.A_DatumHerhaalSelector()
        Me.gbAfspraak.SuspendLayout()
        Me.gbHerhaling.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbAfspraak
        '
        Me.gbAfspraak.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAfspraak.Controls.Add(Me.txtOpmerkingMonteur)
        Me.gbAfspraak.Controls.Add(Me.txtOpmerking)
        Me.gbAfspraak.Controls.Add(Me.cbActiviteit)
        Me.gbAfspraak.Controls.Add(Me.lblWerkorderInfo)
        Me.gbAfspraak.Controls.Add(Me.txtWerkorder)
        Me.gbAfspraak.Controls.Add(Me.cbMonteur)
        Me.gbAfspraak.Controls.Add(Me.txtDuur)
        Me.gbAfspraak.Controls.Add(Me.txtStartTijd)
        Me.gbAfspraak.Controls.Add(Me.txtDatum)
        Me.gbAfspraak.Location = New System.Drawing.Point(8, 4)
        Me.gbAfspraak.Name = "gbAfspraak"
        Me.gbAfspraak.Size = New System.Drawing.Size(484, 272)
        Me.gbAfspraak.TabIndex = 0
        Me.gbAfspraak.TabStop = False
        Me.gbAfspraak.Text = "Afspraak"
        '
        'txtDatum
        '
        Me.txtDatum.BackColor = System.Drawing.Color.Transparent
        Me.txtDatum.ColorBackground = System.Drawing.Color.White
        Me.txtDatum.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.txtDatum.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.txtDatum.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.txtDatum.ControlStyle = A_Controls_Net.Enums.ControlStyles.DateField
        Me.txtDatum.DataFieldName = "pa_StartTijd"
        Me.txtDatum.DataTableName = "PlanningAfspraak"
        Me.txtDatum.DataType = Nothing
        Me.txtDatum.FieldContainsError = False
        Me.txtDatum.FieldMandatory = True
        Me.txtDatum.FilterString = "0123456789-"
        Me.txtDatum.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.Characters_Allowed
        Me.txtDatum.FormatString = "dd-MM-yyyy"
        Me.txtDatum.IconType = A_Controls_Net.Enums.IconTypes.Mandatory
        Me.txtDatum.InvalidDateAction = A_Controls_Net.Enums.InvalidDateActions.TextShowError_ValueSetNull
        Me.txtDatum.LabelEnabled = True
        Me.txtDatum.LabelText = "Datum"
        Me.txtDatum.LabelWidth = 130
        Me.txtDatum.Location = New System.Drawing.Point(6, 18)
        Me.txtDatum.Margin = New System.Windows.Forms.Padding(1)
        Me.txtDatum.MaskString = "00-00-0000"
        Me.txtDatum.MaxLength = 255
        Me.txtDatum.MaxValue = 0.0R
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtDatum.MinValue = 0.0R
        Me.txtDatum.MultiLine = False
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.ReadOnly = False
        Me.txtDatum.SelectTextOnFocus = True
        Me.txtDatum.Size = New System.Drawing.Size(240, 20)
        Me.txtDatum.TabIndex = 0
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.ToolTip = ""
        Me.txtDatum.UseMinMax = False
        Me.txtDatum.Value = ""
        '
        'txtStartTijd
        '
        Me.txtStartTijd.BackColor = System.Drawing.Color.Transparent
        Me.txtStartTijd.ColorBackground = System.Drawing.Color.White
        Me.txtStartTijd.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.txtStartTijd.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.txtStartTijd.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.txtStartTijd.ControlStyle = A_Controls_Net.Enums.ControlStyles.TimeField
        Me.txtStartTijd.DataFieldName = "pa_StartTijd"
        Me.txtStartTijd.DataTableName = "PlanningAfspraak"
        Me.txtStartTijd.DataType = Nothing
        Me.txtStartTijd.FieldContainsError = False
        Me.txtStartTijd.FieldMandatory = True
        Me.txtStartTijd.FilterString = "0123456789:"
        Me.txtStartTijd.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.Characters_Allowed
        Me.txtStartTijd.FormatString = "HH:mm"
        Me.txtStartTijd.IconType = A_Controls_Net.Enums.IconTypes.Mandatory
        Me.txtStartTijd.InvalidDateAction = A_Controls_Net.Enums.InvalidDateActions.TextShowError_ValueSetNull
        Me.txtStartTijd.LabelEnabled = True
        Me.txtStartTijd.LabelText = "Starttijd"
        Me.txtStartTijd.LabelWidth = 130
        Me.txtStartTijd.Location = New System.Drawing.Point(6, 40)
        Me.txtStartTijd.Margin = New System.Windows.Forms.Padding(1)
        Me.txtStartTijd.MaskString = "00:00"
        Me.txtStartTijd.MaxLength = 255
        Me.txtStartTijd.MaxValue = 0.0R
        Me.txtStartTijd.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtStartTijd.MinValue = 0.0R
        Me.txtStartTijd.MultiLine = False
        Me.txtStartTijd.Name = "txtStartTijd"
        Me.txtStartTijd.ReadOnly = False
        Me.txtStartTijd.SelectTextOnFocus = True
        Me.txtStartTijd.Size = New System.Drawing.Size(240, 20)
        Me.txtStartTijd.TabIndex = 1
        Me.txtStartTijd.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartTijd.ToolTip = ""
        Me.txtStartTijd.UseMinMax = False
        Me.txtStartTijd.Value = ""
        '
        'txtDuur
        '
        Me.txtDuur.BackColor = System.Drawing.Color.Transparent
        Me.txtDuur.ColorBackground = System.Drawing.Color.White
        Me.txtDuur.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.txtDuur.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.txtDuur.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.txtDuur.ControlStyle = A_Controls_Net.Enums.ControlStyles.Numeric
        Me.txtDuur.DataFieldName = "pa_TijdsDuur"
        Me.txtDuur.DataTableName = "PlanningAfspraak"
        Me.txtDuur.DataType = Nothing
        Me.txtDuur.FieldContainsError = False
        Me.txtDuur.FieldMandatory = True
        Me.txtDuur.FilterString = "0123456789"
        Me.txtDuur.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.Characters_Allowed
        Me.txtDuur.FormatString = "0"
        Me.txtDuur.IconType = A_Controls_Net.Enums.IconTypes.Mandatory
        Me.txtDuur.InvalidDateAction = A_Controls_Net.Enums.InvalidDateActions.TextShowError_ValueSetNull
        Me.txtDuur.LabelEnabled = True
        Me.txtDuur.LabelText = "Duur (minuten)"
        Me.txtDuur.LabelWidth = 130
        Me.txtDuur.Location = New System.Drawing.Point(6, 62)
        Me.txtDuur.Margin = New System.Windows.Forms.Padding(1)
        Me.txtDuur.MaskString = ""
        Me.txtDuur.MaxLength = 255
        Me.txtDuur.MaxValue = 0.0R
        Me.txtDuur.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtDuur.MinValue = 0.0R
        Me.txtDuur.MultiLine = False
        Me.txtDuur.Name = "txtDuur"
        Me.txtDuur.ReadOnly = False
        Me.txtDuur.SelectTextOnFocus = True
        Me.txtDuur.Size = New System.Drawing.Size(240, 20)
        Me.txtDuur.TabIndex = 2
        Me.txtDuur.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDuur.ToolTip = ""
        Me.txtDuur.UseMinMax = False
        Me.txtDuur.Value = CType(0, Object)
        '
        'cbMonteur
        '
        Me.cbMonteur.ColorBackground = System.Drawing.Color.White
        Me.cbMonteur.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.cbMonteur.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.cbMonteur.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.cbMonteur.DataFieldName = "pg_UserID"
        Me.cbMonteur.DataSource = Nothing
        Me.cbMonteur.DataTableName = "PlanningGebruiker"
        Me.cbMonteur.DataType = Nothing
        Me.cbMonteur.DisplayMember = ""
        Me.cbMonteur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMonteur.FieldContainsError = False
        Me.cbMonteur.FieldMandatory = False
        Me.cbMonteur.FormatString = ""
        Me.cbMonteur.IconType = A_Controls_Net.Enums.IconTypes.Normal
        Me.cbMonteur.LabelEnabled = True
        Me.cbMonteur.LabelText = "Monteur"
        Me.cbMonteur.LabelWidth = 130
        Me.cbMonteur.Location = New System.Drawing.Point(6, 84)
        Me.cbMonteur.MinimumSize = New System.Drawing.Size(0, 20)
        Me.cbMonteur.Name = "cbMonteur"
        Me.cbMonteur.SelectedIndex = -1
        Me.cbMonteur.SelectedValue = Nothing
        Me.cbMonteur.Size = New System.Drawing.Size(470, 21)
        Me.cbMonteur.Text = ""
        Me.cbMonteur.TabIndex = 3
        Me.cbMonteur.ToolTip = ""
        Me.cbMonteur.ValueMember = ""
        '
        'txtWerkorder
        '
        Me.txtWerkorder.BackColor = System.Drawing.Color.Transparent
        Me.txtWerkorder.ColorBackground = System.Drawing.Color.White
        Me.txtWerkorder.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.txtWerkorder.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.txtWerkorder.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.txtWerkorder.ControlStyle = A_Controls_Net.Enums.ControlStyles.Lookup_ButtonFind_But_Add
        Me.txtWerkorder.DataFieldName = "pa_Werkordernr"
        Me.txtWerkorder.DataTableName = "PlanningAfspraak"
        Me.txtWerkorder.DataType = Nothing
        Me.txtWerkorder.FieldContainsError = False
        Me.txtWerkorder.FieldMandatory = False
        Me.txtWerkorder.FilterString = "0123456789"
        Me.txtWerkorder.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.Characters_Allowed
        Me.txtWerkorder.FormatString = "#"
        Me.txtWerkorder.IconType = A_Controls_Net.Enums.IconTypes.Normal
        Me.txtWerkorder.InvalidDateAction = A_Controls_Net.Enums.InvalidDateActions.TextShowError_ValueSetNull
        Me.txtWerkorder.LabelEnabled = True
        Me.txtWerkorder.LabelText = "Werkordernummer"
        Me.txtWerkorder.LabelWidth = 130
        Me.txtWerkorder.Location = New System.Drawing.Point(6, 107)
        Me.txtWerkorder.Margin = New System.Windows.Forms.Padding(1)
        Me.txtWerkorder.MaskString = ""
        Me.txtWerkorder.MaxLength = 255
        Me.txtWerkorder.MaxValue = 0.0R
        Me.txtWerkorder.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtWerkorder.MinValue = 0.0R
        Me.txtWerkorder.MultiLine = False
        Me.txtWerkorder.Name = "txtWerkorder"
        Me.txtWerkorder.ReadOnly = False
        Me.txtWerkorder.SelectTextOnFocus = True
        Me.txtWerkorder.Size = New System.Drawing.Size(240, 20)
        Me.txtWerkorder.TabIndex = 4
        Me.txtWerkorder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWerkorder.ToolTip = ""
        Me.txtWerkorder.UseMinMax = False
        Me.txtWerkorder.Value = CType(0, Object)
        '
        'lblWerkorderInfo
        '
        Me.lblWerkorderInfo.ColorBackground = System.Drawing.SystemColors.Control
        Me.lblWerkorderInfo.ControlStyle = A_Controls_Net.Enums.ControlStyles.DefaultControl
        Me.lblWerkorderInfo.DataFieldName = ""
        Me.lblWerkorderInfo.DataTableName = ""
        Me.lblWerkorderInfo.DataType = Nothing
        Me.lblWerkorderInfo.EmptyMask = ""
        Me.lblWerkorderInfo.FormatString = ""
        Me.lblWerkorderInfo.IconType = A_Controls_Net.Enums.IconTypes.Normal
        Me.lblWerkorderInfo.LabelEnabled = True
        Me.lblWerkorderInfo.LabelText = "Voertuig / klant"
        Me.lblWerkorderInfo.LabelWidth = 130
        Me.lblWerkorderInfo.Location = New System.Drawing.Point(6, 129)
        Me.lblWerkorderInfo.MinimumSize = New System.Drawing.Size(0, 20)
        Me.lblWerkorderInfo.MultiLine = False
        Me.lblWerkorderInfo.Name = "lblWerkorderInfo"
        Me.lblWerkorderInfo.Size = New System.Drawing.Size(470, 20)
        Me.lblWerkorderInfo.TabIndex = 5
        Me.lblWerkorderInfo.Text = ""
        Me.lblWerkorderInfo.ToolTip = ""
        '
        'cbActiviteit
        '
        Me.cbActiviteit.ColorBackground = System.Drawing.Color.White
        Me.cbActiviteit.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.cbActiviteit.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.cbActiviteit.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.cbActiviteit.DataFieldName = "pa_Activiteitnr"
        Me.cbActiviteit.DataSource = Nothing
        Me.cbActiviteit.DataTableName = "PlanningAfspraak"
        Me.cbActiviteit.DataType = Nothing
        Me.cbActiviteit.DisplayMember = ""
        Me.cbActiviteit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbActiviteit.FieldContainsError = False
        Me.cbActiviteit.FieldMandatory = False
        Me.cbActiviteit.FormatString = ""
        Me.cbActiviteit.IconType = A_Controls_Net.Enums.IconTypes.Normal
        Me.cbActiviteit.LabelEnabled = True
        Me.cbActiviteit.LabelText = "Activiteit"
        Me.cbActiviteit.LabelWidth = 130
        Me.cbActiviteit.Location = New System.Drawing.Point(6, 151)
        Me.cbActiviteit.MinimumSize = New System.Drawing.Size(0, 20)
        Me.cbActiviteit.Name = "cbActiviteit"
        Me.cbActiviteit.SelectedIndex = -1
        Me.cbActiviteit.SelectedValue = Nothing
        Me.cbActiviteit.Size = New System.Drawing.Size(470, 21)
        Me.cbActiviteit.Text = ""
        Me.cbActiviteit.TabIndex = 6
        Me.cbActiviteit.ToolTip = ""
        Me.cbActiviteit.ValueMember = ""
        '
        'txtOpmerking
        '
        Me.txtOpmerking.BackColor = System.Drawing.Color.Transparent
        Me.txtOpmerking.ColorBackground = System.Drawing.Color.White
        Me.txtOpmerking.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.txtOpmerking.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.txtOpmerking.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.txtOpmerking.ControlStyle = A_Controls_Net.Enums.ControlStyles.DefaultControl
        Me.txtOpmerking.DataFieldName = "pa_Opmerking"
        Me.txtOpmerking.DataTableName = "PlanningAfspraak"
        Me.txtOpmerking.DataType = Nothing
        Me.txtOpmerking.FieldContainsError = False
        Me.txtOpmerking.FieldMandatory = False
        Me.txtOpmerking.FilterString = ""
        Me.txtOpmerking.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.No_Filtering
        Me.txtOpmerking.FormatString = ""
        Me.txtOpmerking.IconType = A_Controls_Net.Enums.IconTypes.Normal
        Me.txtOpmerking.InvalidDateAction = A_Controls_Net.Enums.InvalidDateActions.TextShowError_ValueSetNull
        Me.txtOpmerking.LabelEnabled = True
        Me.txtOpmerking.LabelText = "Opmerking algemeen"
        Me.txtOpmerking.LabelWidth = 130
        Me.txtOpmerking.Location = New System.Drawing.Point(6, 175)
        Me.txtOpmerking.Margin = New System.Windows.Forms.Padding(1)
        Me.txtOpmerking.MaskString = ""
        Me.txtOpmerking.MaxLength = 255
        Me.txtOpmerking.MaxValue = 0.0R
        Me.txtOpmerking.MinimumSize = New System.Drawing.Size(0, 40)
        Me.txtOpmerking.MinValue = 0.0R
        Me.txtOpmerking.MultiLine = True
        Me.txtOpmerking.Name = "txtOpmerking"
        Me.txtOpmerking.ReadOnly = False
        Me.txtOpmerking.SelectTextOnFocus = True
        Me.txtOpmerking.Size = New System.Drawing.Size(470, 44)
        Me.txtOpmerking.TabIndex = 7
        Me.txtOpmerking.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOpmerking.ToolTip = ""
        Me.txtOpmerking.UseMinMax = False
        Me.txtOpmerking.Value = ""
        '
        'txtOpmerkingMonteur
        '
        Me.txtOpmerkingMonteur.BackColor = System.Drawing.Color.Transparent
        Me.txtOpmerkingMonteur.ColorBackground = System.Drawing.Color.White
        Me.txtOpmerkingMonteur.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.txtOpmerkingMonteur.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.txtOpmerkingMonteur.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.txtOpmerkingMonteur.ControlStyle = A_Controls_Net.Enums.ControlStyles.DefaultControl
        Me.txtOpmerkingMonteur.DataFieldName = "pg_Opmerking"
        Me.txtOpmerkingMonteur.DataTableName = "PlanningGebruiker"
        Me.txtOpmerkingMonteur.DataType = Nothing
        Me.txtOpmerkingMonteur.FieldContainsError = False
        Me.txtOpmerkingMonteur.FieldMandatory = False
        Me.txtOpmerkingMonteur.FilterString = ""
        Me.txtOpmerkingMonteur.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.No_Filtering
        Me.txtOpmerkingMonteur.FormatString = ""
        Me.txtOpmerkingMonteur.IconType = A_Controls_Net.Enums.IconTypes.Normal
        Me.txtOpmerkingMonteur.InvalidDateAction = A_Controls_Net.Enums.InvalidDateActions.TextShowError_ValueSetNull
        Me.txtOpmerkingMonteur.LabelEnabled = True
        Me.txtOpmerkingMonteur.LabelText = "Opmerking monteur"
        Me.txtOpmerkingMonteur.LabelWidth = 130
        Me.txtOpmerkingMonteur.Location = New System.Drawing.Point(6, 221)
        Me.txtOpmerkingMonteur.Margin = New System.Windows.Forms.Padding(1)
        Me.txtOpmerkingMonteur.MaskString = ""
        Me.txtOpmerkingMonteur.MaxLength = 255
        Me.txtOpmerkingMonteur.MaxValue = 0.0R
        Me.txtOpmerkingMonteur.MinimumSize = New System.Drawing.Size(0, 40)
        Me.txtOpmerkingMonteur.MinValue = 0.0R
        Me.txtOpmerkingMonteur.MultiLine = True
        Me.txtOpmerkingMonteur.Name = "txtOpmerkingMonteur"
        Me.txtOpmerkingMonteur.ReadOnly = False
        Me.txtOpmerkingMonteur.SelectTextOnFocus = True
        Me.txtOpmerkingMonteur.Size = New System.Drawing.Size(470, 44)
        Me.txtOpmerkingMonteur.TabIndex = 8
        Me.txtOpmerkingMonteur.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOpmerkingMonteur.ToolTip = ""
        Me.txtOpmerkingMonteur.UseMinMax = False
        Me.txtOpmerkingMonteur.Value = ""
        '
        'gbHerhaling
        '
        Me.gbHerhaling.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbHerhaling.Controls.Add(Me.dhsHerhaling)
        Me.gbHerhaling.Location = New System.Drawing.Point(8, 280)
        Me.gbHerhaling.Name = "gbHerhaling"
        Me.gbHerhaling.Size = New System.Drawing.Size(484, 130)
        Me.gbHerhaling.TabIndex = 1
        Me.gbHerhaling.TabStop = False
        Me.gbHerhaling.Text = "Herhaling"
        '
        'dhsHerhaling
        '
        Me.dhsHerhaling.Location = New System.Drawing.Point(7, 17)
        Me.dhsHerhaling.MinimumSize = New System.Drawing.Size(0, 107)
        Me.dhsHerhaling.Name = "dhsHerhaling"
        Me.dhsHerhaling.Size = New System.Drawing.Size(469, 107)
        Me.dhsHerhaling.TabIndex = 0
        '
        'frmAfspraak
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 476)
        Me.Controls.Add(Me.gbHerhaling)
        Me.Controls.Add(Me.gbAfspraak)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAfspraak"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Afspraak"
        Me.Controls.SetChildIndex(Me.gbAfspraak, 0)
        Me.Controls.SetChildIndex(Me.gbHerhaling, 0)
        Me.gbAfspraak.ResumeLayout(False)
        Me.gbHerhaling.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbAfspraak As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatum As A_Controls_Net.A_TextV3
    Friend WithEvents txtStartTijd As A_Controls_Net.A_TextV3
    Friend WithEvents txtDuur As A_Controls_Net.A_TextV3
    Friend WithEvents cbMonteur As A_Controls_Net.A_ComboBox
    Friend WithEvents txtWerkorder As A_Controls_Net.A_TextV3
    Friend WithEvents lblWerkorderInfo As A_Controls_Net.A_LabelV3
    Friend WithEvents cbActiviteit As A_Controls_Net.A_ComboBox
    Friend WithEvents txtOpmerking As A_Controls_Net.A_TextV3
    Friend WithEvents txtOpmerkingMonteur As A_Controls_Net.A_TextV3
    Friend WithEvents gbHerhaling As System.Windows.Forms.GroupBox
    Friend WithEvents dhsHerhaling As A_Controls_Net.A_DatumHerhaalSelector
End Class
