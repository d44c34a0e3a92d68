' A bordered input control wraps MaskedTextBox1 and shows its state through colour. Two flags,
' FoutieveIngave and VerplichtVeld, choose the control's BackColor and which bar bitmap Paint
' draws down the left edge, and the error flag outranks the other. The inner box turns
' m_Clr_Actief while focused. Resizing keeps the inner box inset and repaints the frame.
Imports System.Windows.Forms.ControlStyles
Imports System.Drawing.Drawing2D

Public Class A_TextNew

    ''' <summary>
    ''' Paint stretches one of these bitmaps to the control's height and keeps the bitmap's own
    ''' width.
    ''' </summary>
    Dim m_Bar_Normaal As New Bitmap(My.Resources.Normaal)
    Dim m_Bar_Verplicht As New Bitmap(My.Resources.Verplicht)
    Dim m_Bar_Fout As New Bitmap(My.Resources.Fout)

    ''' <summary>
    ''' m_Clr_Actief is used only while the inner box has focus. m_Clr_Normaal serves as both the
    ''' inner box's resting colour and the outer normal colour.
    ''' </summary>
    Private m_Clr_Actief As System.Drawing.Color = Color.FromArgb(255, 255, 246, 141)
    Private m_Clr_Normaal As System.Drawing.Color = Color.FromArgb(255, 234, 245, 255)
    Private m_Clr_Verplicht As System.Drawing.Color = Color.FromArgb(255, 255, 235, 61)
    Private m_Clr_Fout As System.Drawing.Color = Color.FromArgb(255, 224, 0, 0)

    Private m_InvoerVerplicht As Boolean = False
    Private m_InvoerOnjuist As Boolean = False


    ''' <summary>
    ''' While FoutieveIngave is on, this only stores the flag, and the colour follows later when
    ''' that flag clears.
    ''' </summary>
    Public Property VerplichtVeld() As Boolean
        Get
            Return m_InvoerVerplicht
        End Get
        Set(ByVal value As Boolean)
            m_InvoerVerplicht = value
            If Not m_InvoerOnjuist Then
                If value Then
                    Me.BackColor = m_Clr_Verplicht
                Else
                    Me.BackColor = m_Clr_Normaal
                End If
            End If
        End Set
    End Property

    Public Property FoutieveIngave() As Boolean
        Get
            Return m_InvoerOnjuist
        End Get
        Set(ByVal value As Boolean)
            ' Clearing the error falls back to whatever colour VerplichtVeld calls for.
            m_InvoerOnjuist = value
            If m_InvoerOnjuist Then
                Me.BackColor = m_Clr_Fout
            Else
                If m_InvoerVerplicht Then
                    Me.BackColor = m_Clr_Verplicht
                Else
                    Me.BackColor = m_Clr_Normaal
                End If
            End If
        End Set
    End Property

    Private Sub A_TextNew_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MaskedTextBox1.BackColor = m_Clr_Normaal
        ' Flags set before the load keep their colour.
        Me.BackColor = If(m_InvoerOnjuist, m_Clr_Fout, If(m_InvoerVerplicht, m_Clr_Verplicht, MaskedTextBox1.BackColor))
    End Sub

    Private Sub A_TextNew_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.CompositingQuality = CompositingQuality.HighQuality
        e.Graphics.Clear(Me.BackColor)

        ' Width-1 and Height-1 keep the one-pixel frame inside the control. For 100×20 the corners
        ' are (0,0), (99,0), (99,19) and (0,19), and the repeated first point closes the
        ' rectangle.
        Dim framePoints() As Point = {New Point(0, 0), New Point(Me.Width - 1, 0), New Point(Me.Width - 1, Me.Height - 1), _
                        New Point(0, Me.Height - 1), New Point(0, 0)}

        ' The bar is drawn before the frame, so the frame overlays its bottom row.
        If m_InvoerOnjuist Then
            e.Graphics.DrawImage(m_Bar_Fout, 1, 1, m_Bar_Fout.Width, Me.Height - 1)
        Else
            If m_InvoerVerplicht Then
                e.Graphics.DrawImage(m_Bar_Verplicht, 1, 1, m_Bar_Verplicht.Width, Me.Height - 1)
            Else
                e.Graphics.DrawImage(m_Bar_Normaal, 1, 1, m_Bar_Normaal.Width, Me.Height - 1)
            End If
        End If
        Using framePen As New Pen(Color.FromArgb(255, 123, 158, 189), 1)
            e.Graphics.DrawLines(framePen, framePoints)
        End Using
    End Sub

    Private Sub MaskedTextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.GotFocus
        MaskedTextBox1.BackColor = m_Clr_Actief
    End Sub

    Private Sub MaskedTextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.LostFocus
        ' This ignores both flags.
        MaskedTextBox1.BackColor = m_Clr_Normaal
    End Sub

    Private Sub A_TextNew_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' A 120×24 control gives a 113×20 inner box. Invalidate then redraws the stretched bar and
        ' the frame at the new size.
        MaskedTextBox1.Height = Me.Height - 4
        MaskedTextBox1.Width = Me.Width - 7
        Me.Invalidate()
    End Sub

End Class
