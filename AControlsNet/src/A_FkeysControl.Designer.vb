Partial Class A_FkeysControl
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            MessageFilters.RemoveMessageFilter(msgFilter)
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Panel As System.Windows.Forms.Panel

    Friend WithEvents cmdF12 As System.Windows.Forms.Button
    Friend WithEvents cmdF11 As System.Windows.Forms.Button
    Friend WithEvents cmdF10 As System.Windows.Forms.Button
    Friend WithEvents cmdF9 As System.Windows.Forms.Button
    Friend WithEvents cmdF8 As System.Windows.Forms.Button
    Friend WithEvents cmdF7 As System.Windows.Forms.Button
    Friend WithEvents cmdF6 As System.Windows.Forms.Button
    Friend WithEvents cmdF5 As System.Windows.Forms.Button
    Friend WithEvents cmdF4 As System.Windows.Forms.Button
    Friend WithEvents cmdF3 As System.Windows.Forms.Button
    Friend WithEvents cmdF2 As System.Windows.Forms.Button
    Friend WithEvents cmdF1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel = New System.Windows.Forms.Panel
        Me.cmdF12 = New System.Windows.Forms.Button
        Me.cmdF11 = New System.Windows.Forms.Button
        Me.cmdF10 = New System.Windows.Forms.Button
        Me.cmdF9 = New System.Windows.Forms.Button
        Me.cmdF8 = New System.Windows.Forms.Button
        Me.cmdF7 = New System.Windows.Forms.Button
        Me.cmdF6 = New System.Windows.Forms.Button
        Me.cmdF5 = New System.Windows.Forms.Button
        Me.cmdF4 = New System.Windows.Forms.Button
        Me.cmdF3 = New System.Windows.Forms.Button
        Me.cmdF2 = New System.Windows.Forms.Button
        Me.cmdF1 = New System.Windows.Forms.Button
        Me.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.cmdF12)
        Me.Panel.Controls.Add(Me.cmdF11)
        Me.Panel.Controls.Add(Me.cmdF10)
        Me.Panel.Controls.Add(Me.cmdF9)
        Me.Panel.Controls.Add(Me.cmdF8)
        Me.Panel.Controls.Add(Me.cmdF7)
        Me.Panel.Controls.Add(Me.cmdF6)
        Me.Panel.Controls.Add(Me.cmdF5)
        Me.Panel.Controls.Add(Me.cmdF4)
        Me.Panel.Controls.Add(Me.cmdF3)
        Me.Panel.Controls.Add(Me.cmdF2)
        Me.Panel.Controls.Add(Me.cmdF1)
        Me.Panel.Location = New System.Drawing.Point(25, 25)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(403, 180)
        Me.Panel.TabIndex = 1
        '
        'cmdF12
        '
        Me.cmdF12.Location = New System.Drawing.Point(132, 123)
        Me.cmdF12.Name = "cmdF12"
        Me.cmdF12.Size = New System.Drawing.Size(108, 38)
        Me.cmdF12.TabIndex = 11
        Me.cmdF12.Text = "Button1"
        '
        'cmdF11
        '
        Me.cmdF11.Location = New System.Drawing.Point(211, 139)
        Me.cmdF11.Name = "cmdF11"
        Me.cmdF11.Size = New System.Drawing.Size(108, 38)
        Me.cmdF11.TabIndex = 10
        Me.cmdF11.Text = "Button1"
        '
        'cmdF10
        '
        Me.cmdF10.Location = New System.Drawing.Point(279, 87)
        Me.cmdF10.Name = "cmdF10"
        Me.cmdF10.Size = New System.Drawing.Size(108, 38)
        Me.cmdF10.TabIndex = 9
        Me.cmdF10.Text = "Button1"
        '
        'cmdF9
        '
        Me.cmdF9.Location = New System.Drawing.Point(28, 132)
        Me.cmdF9.Name = "cmdF9"
        Me.cmdF9.Size = New System.Drawing.Size(108, 38)
        Me.cmdF9.TabIndex = 8
        Me.cmdF9.Text = "Button1"
        '
        'cmdF8
        '
        Me.cmdF8.Location = New System.Drawing.Point(116, 74)
        Me.cmdF8.Name = "cmdF8"
        Me.cmdF8.Size = New System.Drawing.Size(108, 38)
        Me.cmdF8.TabIndex = 7
        Me.cmdF8.Text = "Button1"
        '
        'cmdF7
        '
        Me.cmdF7.Location = New System.Drawing.Point(148, 53)
        Me.cmdF7.Name = "cmdF7"
        Me.cmdF7.Size = New System.Drawing.Size(108, 38)
        Me.cmdF7.TabIndex = 6
        Me.cmdF7.Text = "Button1"
        '
        'cmdF6
        '
        Me.cmdF6.Location = New System.Drawing.Point(280, 56)
        Me.cmdF6.Name = "cmdF6"
        Me.cmdF6.Size = New System.Drawing.Size(108, 38)
        Me.cmdF6.TabIndex = 5
        Me.cmdF6.Text = "Button1"
        '
        'cmdF5
        '
        Me.cmdF5.Location = New System.Drawing.Point(20, 81)
        Me.cmdF5.Name = "cmdF5"
        Me.cmdF5.Size = New System.Drawing.Size(108, 38)
        Me.cmdF5.TabIndex = 4
        Me.cmdF5.Text = "Button1"
        '
        'cmdF4
        '
        Me.cmdF4.Location = New System.Drawing.Point(275, 10)
        Me.cmdF4.Name = "cmdF4"
        Me.cmdF4.Size = New System.Drawing.Size(108, 38)
        Me.cmdF4.TabIndex = 3
        Me.cmdF4.Text = "Button1"
        '
        'cmdF3
        '
        Me.cmdF3.Location = New System.Drawing.Point(144, 14)
        Me.cmdF3.Name = "cmdF3"
        Me.cmdF3.Size = New System.Drawing.Size(108, 38)
        Me.cmdF3.TabIndex = 2
        Me.cmdF3.Text = "Button1"
        '
        'cmdF2
        '
        Me.cmdF2.Location = New System.Drawing.Point(24, 30)
        Me.cmdF2.Name = "cmdF2"
        Me.cmdF2.Size = New System.Drawing.Size(108, 38)
        Me.cmdF2.TabIndex = 1
        Me.cmdF2.Text = "Button1"
        '
        'cmdF1
        '
        Me.cmdF1.Location = New System.Drawing.Point(14, 13)
        Me.cmdF1.Name = "cmdF1"
        Me.cmdF1.Size = New System.Drawing.Size(108, 38)
        Me.cmdF1.TabIndex = 0
        Me.cmdF1.Text = "Button1"
        '
        'A_FkeysControl
        '
        Me.Controls.Add(Me.Panel)
        Me.Name = "A_FkeysControl"
        Me.Size = New System.Drawing.Size(470, 243)
        Me.Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
