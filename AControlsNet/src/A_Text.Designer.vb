<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class A_Text
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        'Release the link data held by this control
        m_LijstLaySel.Dispose()

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txt = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txt
        '
        Me.txt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt.Location = New System.Drawing.Point(36, 20)
        Me.txt.Name = "txt"
        Me.txt.Size = New System.Drawing.Size(90, 20)
        Me.txt.TabIndex = 0
        '
        'A_Text
        '
        Me.Controls.Add(Me.txt)
        Me.Name = "A_Text"
        Me.Size = New System.Drawing.Size(292, 86)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
