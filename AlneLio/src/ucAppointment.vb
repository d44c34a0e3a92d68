' Draws one appointment tile: a background image that depends on hover state, with a title, a time
' range and two small labels painted on top. Setting BackgroundColor fetches the normal and hover
' images from a CachedBitmap instance, and Hilite switches between those two images. Mouse enter
' and leave toggle Hilite and show or hide a tooltip holding the remark text. The text properties
' only store values and do not repaint, so callers use Redraw after changing them.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Public Class ucAppointment
    Dim m_GF As New A_Controls_Net.A_GlobalFunctions
    Dim m_imgCache As New CachedBitmap
    Dim m_ID As Integer
    Dim m_ItemNormal As Image
    Dim m_ItemHover As Image
    Dim m_Titel As String
    Dim m_FromDate As Date
    Dim m_ToDate As Date
    Dim m_LabelBoven As String
    Dim m_LabelOnder As String
    Dim m_OpmerkingTitel As String
    Dim m_Opmerking As String
    ''' <summary>
    ''' This initializer runs before InitializeComponent, so it holds the default BackColor rather
    ''' than any designer value; the constructor overwrites it through the BackgroundColor setter.
    ''' </summary>
    Dim m_BackgroundColor As Color = Me.BackColor
    Dim m_IsHilited As Boolean
    ' The paint fonts are made once and shared by all tiles.
    Shared ReadOnly m_TitelFont As New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold)
    Shared ReadOnly m_TijdFont As New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
    Shared ReadOnly m_LabelFont As New Font("Microsoft Sans Serif", 6.5, FontStyle.Regular, GraphicsUnit.Point)
    Public Property AfspraakID() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal value As Integer)
            m_ID = value
        End Set
    End Property
    Public Property Titel() As String
        Get
            Return Me.m_Titel
        End Get
        Set(ByVal value As String)
            m_Titel = value
        End Set
    End Property
    Public Property LabelBoven() As String
        Get
            Return Me.m_LabelBoven
        End Get
        Set(ByVal value As String)
            m_LabelBoven = value
        End Set
    End Property
    Public Property LabelOnder() As String
        Get
            Return Me.m_LabelOnder
        End Get
        Set(ByVal value As String)
            m_LabelOnder = value
        End Set
    End Property
    Public Property Opmerking() As String
        Get
            Return m_Opmerking
        End Get
        Set(ByVal value As String)
            m_Opmerking = value
        End Set
    End Property
    Public Property OpmerkingTitel() As String
        Get
            Return m_OpmerkingTitel
        End Get
        Set(ByVal value As String)
            m_OpmerkingTitel = value
        End Set
    End Property
    Public Property StartTijd() As Date
        Get
            Return Me.m_FromDate
        End Get
        Set(ByVal value As Date)
            Me.m_FromDate = value
        End Set
    End Property
    Public Property EindTijd() As Date
        Get
            Return Me.m_ToDate
        End Get
        Set(ByVal value As Date)
            Me.m_ToDate = value
        End Set
    End Property

    Public Property Hilite() As Boolean
        Get
            Return Me.m_IsHilited
        End Get
        Set(ByVal Value As Boolean)
            ' The image is only swapped when the state actually changes, so repeated enter events
            ' do not reassign the background; the field is stored either way.
            If Me.m_IsHilited <> Value Then
                If Value Then
                    Me.SuspendLayout()
                    Me.BackgroundImage = Me.m_ItemHover
                    Me.ResumeLayout()
                Else
                    Me.SuspendLayout()
                    Me.BackgroundImage = Me.m_ItemNormal
                    Me.ResumeLayout()
                End If
            End If
            Me.m_IsHilited = Value
        End Set
    End Property

    Public Property BackgroundColor() As Color
        Get
            Return m_BackgroundColor
        End Get
        Set(ByVal value As Color)
            m_BackgroundColor = value
            ' Both images come from the same color with zero extra arguments; until this setter
            ' has run, m_ItemNormal and m_ItemHover are Nothing and Hilite would assign an empty
            ' background.
            m_ItemHover = m_imgCache.getImage(CachedBitmap.ImageType.AppointmentBackgroundHover, m_BackgroundColor, 0, 0)
            m_ItemNormal = m_imgCache.getImage(CachedBitmap.ImageType.AppointmentBackgroundNormal, m_BackgroundColor, 0, 0)
        End Set
    End Property

    ''' <summary>
    ''' Refresh invalidates and repaints at once, so the Paint handler picks up any field values
    ''' changed since the last paint.
    ''' </summary>
    Public Sub Redraw()
        Me.Refresh()

    End Sub

    Public Sub New(ByVal BackgroundColor As Color)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This must come before the BackgroundImage assignment below, because only this setter
        ' fills m_ItemNormal.
        Me.BackgroundColor = BackgroundColor
        ' Add any initialization after the InitializeComponent() call.
        Me.BackgroundImage = m_ItemNormal
    End Sub

    Private Sub ucAppointment_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        Me.Hilite = True
        ' The title is set before Show so the popup carries it; sender is this control, so the
        ' tooltip is anchored here and hidden again from the same control on leave.
        Me.ToolTip.ToolTipTitle = Me.m_OpmerkingTitel
        Me.ToolTip.Show(Me.m_Opmerking, sender)
    End Sub

    Private Sub ucAppointment_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave

        Me.Hilite = False
        Me.ToolTip.Hide(sender)
    End Sub

    Private Sub ToolTip_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ToolTip.Popup

    End Sub

    Private Sub ucAppointment_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        With e.Graphics
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            .CompositingQuality = CompositingQuality.HighQuality
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

            ' The title turns red while hovered and royal blue otherwise, always drawn at offset
            ' (2, 2).
            If Me.m_IsHilited Then
                .DrawString(Me.m_Titel, m_TitelFont, Brushes.Red, 2, 2)
            Else
                .DrawString(Me.m_Titel, m_TitelFont, Brushes.RoyalBlue, 2, 2)
            End If

            

            'Tijd
            Dim tijd As String = Me.m_FromDate.ToString("HH:mm") + "-" + Me.m_ToDate.ToString("HH:mm")
            ' The time string is right-aligned by starting at Width minus its measured width. For
            ' example, a 150-pixel-wide tile and a text 60 pixels wide give x = 90, for text such
            ' as "09:00-10:30" in 24-hour form. The two labels below start at y 16 and 26.
            .DrawString(tijd, m_TijdFont, Brushes.RoyalBlue, Me.Width - e.Graphics.MeasureString(tijd, m_TijdFont).Width, 2)
            'Boven
            .DrawString(Me.m_LabelBoven, m_LabelFont, Brushes.Black, 2, 16)
            'Middel
            .DrawString(Me.m_LabelOnder, m_LabelFont, Brushes.Black, 2, 26)

        End With
    End Sub
End Class
