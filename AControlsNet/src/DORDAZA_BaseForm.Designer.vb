Partial Class DORDAZA_BaseForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.A_FkeysControl1 = New A_Controls_Net.A_FkeysControl
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 394)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(467, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip"
        '
        'A_FkeysControl1
        '
        Me.A_FkeysControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.A_FkeysControl1.Location = New System.Drawing.Point(0, 364)
        Me.A_FkeysControl1.Name = "A_FkeysControl1"
        Me.A_FkeysControl1.Size = New System.Drawing.Size(467, 30)
        Me.A_FkeysControl1.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(105, 17)
        Me.lblStatus.Text = "ToolStripStatusLabel"
        '
        'DORDAZA_BaseForm
        '
        Me.ClientSize = New System.Drawing.Size(467, 416)
        Me.Controls.Add(Me.A_FkeysControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "DORDAZA_BaseForm"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents A_FkeysControl1 As A_Controls_Net.A_FkeysControl
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
End Class
