<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOnderhoud
    Inherits A_Controls_Net.DORDAZA_BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Test 1", "Test2"}, "(none)")
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.acbWaarschwingOB = New A_Controls_Net.A_Checkbox
        Me.acbPeriode = New A_Controls_Net.A_ComboBox
        Me.atPeriod = New A_Controls_Net.A_TextV3
        Me.atToTime = New A_Controls_Net.A_TextV3
        Me.atFromTime = New A_Controls_Net.A_TextV3
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.acbWaarschwingOB)
        Me.GroupBox1.Controls.Add(Me.acbPeriode)
        Me.GroupBox1.Controls.Add(Me.atPeriod)
        Me.GroupBox1.Controls.Add(Me.atToTime)
        Me.GroupBox1.Controls.Add(Me.atFromTime)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 2)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(457, 147)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Onderhoud planning"
        '
        'acbWaarschwingOB
        '
        Me.acbWaarschwingOB.ColorBackground = System.Drawing.Color.White
        Me.acbWaarschwingOB.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.acbWaarschwingOB.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.acbWaarschwingOB.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.acbWaarschwingOB.DataFieldName = ""
        Me.acbWaarschwingOB.DataTableName = ""
        Me.acbWaarschwingOB.DataType = Nothing
        Me.acbWaarschwingOB.FieldContainsError = False
        Me.acbWaarschwingOB.FieldMandatory = False
        Me.acbWaarschwingOB.IconType = A_Controls_Net.Enums.IconTypes.Empty
        Me.acbWaarschwingOB.LabelEnabled = True
        Me.acbWaarschwingOB.LabelText = "Waarschuwen bij overboeking"
        Me.acbWaarschwingOB.LabelWidth = 155
        Me.acbWaarschwingOB.Location = New System.Drawing.Point(5, 112)
        Me.acbWaarschwingOB.MinimumSize = New System.Drawing.Size(0, 20)
        Me.acbWaarschwingOB.Name = "acbWaarschwingOB"
        Me.acbWaarschwingOB.Size = New System.Drawing.Size(211, 20)
        Me.acbWaarschwingOB.TabIndex = 5
        Me.acbWaarschwingOB.ToolTip = ""
        Me.acbWaarschwingOB.Value = False
        '
        'acbPeriode
        '
        Me.acbPeriode.ColorBackground = System.Drawing.Color.White
        Me.acbPeriode.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.acbPeriode.ColorBackgroundMandatory = System.Drawing.Color.Moccasin
        Me.acbPeriode.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.acbPeriode.DataFieldName = ""
        Me.acbPeriode.DataSource = Nothing
        Me.acbPeriode.DataTableName = ""
        Me.acbPeriode.DataType = Nothing
        Me.acbPeriode.DisplayMember = ""
        Me.acbPeriode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.acbPeriode.FieldContainsError = False
        Me.acbPeriode.FieldMandatory = False
        Me.acbPeriode.FormatString = ""
        Me.acbPeriode.IconType = A_Controls_Net.Enums.IconTypes.Empty
        Me.acbPeriode.LabelEnabled = True
        Me.acbPeriode.LabelText = "Periode"
        Me.acbPeriode.LabelWidth = 155
        Me.acbPeriode.Location = New System.Drawing.Point(5, 23)
        Me.acbPeriode.MinimumSize = New System.Drawing.Size(0, 20)
        Me.acbPeriode.Name = "acbPeriode"
        Me.acbPeriode.SelectedIndex = -1
        Me.acbPeriode.SelectedValue = Nothing
        Me.acbPeriode.Size = New System.Drawing.Size(347, 21)
        Me.acbPeriode.TabIndex = 1
        Me.acbPeriode.Text = "A_ComboBox1"
        Me.acbPeriode.ToolTip = ""
        Me.acbPeriode.Value = Nothing
        Me.acbPeriode.ValueMember = ""
        '
        'atPeriod
        '
        Me.atPeriod.BackColor = System.Drawing.Color.Transparent
        Me.atPeriod.ColorBackground = System.Drawing.Color.White
        Me.atPeriod.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.atPeriod.ColorBackgroundMandatory = System.Drawing.Color.Orange
        Me.atPeriod.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.atPeriod.ControlStyle = A_Controls_Net.Enums.ControlStyles.Integer
        Me.atPeriod.DataFieldName = "cfg_PlanningDuur"
        Me.atPeriod.DataTableName = "AVastGeg"
        Me.atPeriod.DataType = Nothing
        Me.atPeriod.FieldContainsError = False
        Me.atPeriod.FieldMandatory = False
        Me.atPeriod.FilterString = "0123456789-.,"
        Me.atPeriod.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.ClearNone
        Me.atPeriod.FormatString = ""
        Me.atPeriod.IconType = A_Controls_Net.Enums.IconTypes.Empty
        Me.atPeriod.InvalidDateAction = A_Controls_Net.Enums.InvalidDateActions.ReplaceAndShowError
        Me.atPeriod.LabelEnabled = True
        Me.atPeriod.LabelText = "Planningsduur"
        Me.atPeriod.LabelWidth = 155
        Me.atPeriod.Location = New System.Drawing.Point(5, 90)
        Me.atPeriod.Margin = New System.Windows.Forms.Padding(1)
        Me.atPeriod.MaskString = ""
        Me.atPeriod.MaxLength = 3
        Me.atPeriod.MaxValue = 240
        Me.atPeriod.MinimumSize = New System.Drawing.Size(0, 20)
        Me.atPeriod.MinValue = 5
        Me.atPeriod.MultiLine = False
        Me.atPeriod.Name = "atPeriod"
        Me.atPeriod.ReadOnly = False
        Me.atPeriod.SelectTextOnFocus = True
        Me.atPeriod.Size = New System.Drawing.Size(211, 20)
        Me.atPeriod.TabIndex = 4
        Me.atPeriod.Text = "0"
        Me.atPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.atPeriod.ToolTip = ""
        Me.atPeriod.UseMinMax = True
        Me.atPeriod.Value = 0
        '
        'atToTime
        '
        Me.atToTime.BackColor = System.Drawing.Color.Transparent
        Me.atToTime.ColorBackground = System.Drawing.Color.White
        Me.atToTime.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.atToTime.ColorBackgroundMandatory = System.Drawing.Color.Orange
        Me.atToTime.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.atToTime.ControlStyle = A_Controls_Net.Enums.ControlStyles.Time
        Me.atToTime.DataFieldName = "cfg_PlanningEindTijd"
        Me.atToTime.DataTableName = "AVastGeg"
        Me.atToTime.DataType = Nothing
        Me.atToTime.FieldContainsError = False
        Me.atToTime.FieldMandatory = False
        Me.atToTime.FilterString = "0123456789:"
        Me.atToTime.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.ClearNone
        Me.atToTime.FormatString = "HH:mm"
        Me.atToTime.IconType = A_Controls_Net.Enums.IconTypes.Empty
        Me.atToTime.InvalidDateAction = A_Controls_Net.Enums.InvalidDateActions.ReplaceAndShowError
        Me.atToTime.LabelEnabled = True
        Me.atToTime.LabelText = "Plannen tot"
        Me.atToTime.LabelWidth = 155
        Me.atToTime.Location = New System.Drawing.Point(5, 68)
        Me.atToTime.Margin = New System.Windows.Forms.Padding(1)
        Me.atToTime.MaskString = "00:00"
        Me.atToTime.MaxLength = 255
        Me.atToTime.MaxValue = 0
        Me.atToTime.MinimumSize = New System.Drawing.Size(0, 20)
        Me.atToTime.MinValue = 0
        Me.atToTime.MultiLine = False
        Me.atToTime.Name = "atToTime"
        Me.atToTime.ReadOnly = False
        Me.atToTime.SelectTextOnFocus = False
        Me.atToTime.Size = New System.Drawing.Size(211, 20)
        Me.atToTime.TabIndex = 3
        Me.atToTime.Text = "00:00"
        Me.atToTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.atToTime.ToolTip = ""
        Me.atToTime.UseMinMax = False
        Me.atToTime.Value = New Date(1980, 1, 1, 0, 0, 0, 0)
        '
        'atFromTime
        '
        Me.atFromTime.BackColor = System.Drawing.Color.Transparent
        Me.atFromTime.ColorBackground = System.Drawing.Color.White
        Me.atFromTime.ColorBackgroundError = System.Drawing.Color.LightSalmon
        Me.atFromTime.ColorBackgroundMandatory = System.Drawing.Color.Orange
        Me.atFromTime.ColorBackgroundSelected = System.Drawing.Color.LightYellow
        Me.atFromTime.ControlStyle = A_Controls_Net.Enums.ControlStyles.Time
        Me.atFromTime.DataFieldName = "cfg_PlanningStartTijd"
        Me.atFromTime.DataTableName = "AVastGeg"
        Me.atFromTime.DataType = Nothing
        Me.atFromTime.FieldContainsError = False
        Me.atFromTime.FieldMandatory = False
        Me.atFromTime.FilterString = "0123456789:"
        Me.atFromTime.FilterStringMode = A_Controls_Net.Enums.FilterStringModes.ClearNone
        Me.atFromTime.FormatString = "HH:mm"
        Me.atFromTime.IconType = A_Controls_Net.Enums.IconTypes.Empty
        Me.atFromTime.InvalidDateAction = A_Controls_Net.Enums.InvalidDateActions.ReplaceAndShowError
        Me.atFromTime.LabelEnabled = True
        Me.atFromTime.LabelText = "Plannen vanaf"
        Me.atFromTime.LabelWidth = 155
        Me.atFromTime.Location = New System.Drawing.Point(5, 46)
        Me.atFromTime.Margin = New System.Windows.Forms.Padding(1)
        Me.atFromTime.MaskString = "00:00"
        Me.atFromTime.MaxLength = 255
        Me.atFromTime.MaxValue = 0
        Me.atFromTime.MinimumSize = New System.Drawing.Size(0, 20)
        Me.atFromTime.MinValue = 0
        Me.atFromTime.MultiLine = False
        Me.atFromTime.Name = "atFromTime"
        Me.atFromTime.ReadOnly = False
        Me.atFromTime.SelectTextOnFocus = False
        Me.atFromTime.Size = New System.Drawing.Size(211, 20)
        Me.atFromTime.TabIndex = 2
        Me.atFromTime.Text = "00:00"
        Me.atFromTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.atFromTime.ToolTip = ""
        Me.atFromTime.UseMinMax = False
        Me.atFromTime.Value = New Date(1980, 1, 1, 0, 0, 0, 0)
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.ListView1)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 150)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(457, 242)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Planbare gebruikers en kleurmarkeringen"
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.HideSelection = False
        ListViewItem1.StateImageIndex = 0
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.ListView1.Location = New System.Drawing.Point(7, 19)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowGroups = False
        Me.ListView1.Size = New System.Drawing.Size(443, 217)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 6
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Verkorte naam"
        Me.ColumnHeader1.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Volledige naam"
        Me.ColumnHeader2.Width = 275
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        Me.ColorDialog1.FullOpen = True
        '
        'frmOnderhoud
        '
        Me.ClientSize = New System.Drawing.Size(467, 447)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmOnderhoud"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents atFromTime As A_Controls_Net.A_TextV3
    Friend WithEvents atToTime As A_Controls_Net.A_TextV3
    Friend WithEvents atPeriod As A_Controls_Net.A_TextV3
    Friend WithEvents acbPeriode As A_Controls_Net.A_ComboBox
    Friend WithEvents acbWaarschwingOB As A_Controls_Net.A_Checkbox
End Class
