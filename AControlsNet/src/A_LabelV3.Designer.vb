<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class A_LabelV3
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbIcon = New System.Windows.Forms.PictureBox()
        Me.lblOutput = New System.Windows.Forms.Label()
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.AutoEllipsis = True
        Me.lblDescription.Location = New System.Drawing.Point(0, 3)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(39, 13)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Label1"
        '
        'pbIcon
        '
        Me.pbIcon.Location = New System.Drawing.Point(73, 2)
        Me.pbIcon.Name = "pbIcon"
        Me.pbIcon.Size = New System.Drawing.Size(16, 16)
        Me.pbIcon.TabIndex = 2
        Me.pbIcon.TabStop = False
        '
        'lblOutput
        '
        Me.lblOutput.AutoEllipsis = True
        Me.lblOutput.Location = New System.Drawing.Point(169, 3)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(39, 13)
        Me.lblOutput.TabIndex = 3
        Me.lblOutput.Text = "Label1"
        '
        'A_LabelV3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblOutput)
        Me.Controls.Add(Me.pbIcon)
        Me.Controls.Add(Me.lblDescription)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "A_LabelV3"
        Me.Size = New System.Drawing.Size(305, 33)
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents pbIcon As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblOutput As System.Windows.Forms.Label

End Class
