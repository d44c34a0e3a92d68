Imports System.Drawing.Drawing2D

''' <summary>
''' Background images of the appointment tiles (ucAppointment), drawn once per image type, colour and
''' size and then taken from the cache. A width or height of 0 means the tile's own design size; the
''' tile stretches the image over its real size.
''' </summary>
Public Class CachedBitmap

    Public Enum ImageType
        AppointmentBackgroundNormal
        AppointmentBackgroundHover
    End Enum

    Private Const DefaultWidth As Integer = 129
    Private Const DefaultHeight As Integer = 42

    Private Shared m_Cache As New Dictionary(Of String, Image)

    Public Function getImage(ByVal Type As ImageType, ByVal Color As Color, ByVal Width As Integer, ByVal Height As Integer) As Image
        If Width <= 0 Then Width = DefaultWidth
        If Height <= 0 Then Height = DefaultHeight
        Dim key As String = CInt(Type) & "|" & Color.ToArgb & "|" & Width & "|" & Height
        SyncLock m_Cache
            Dim img As Image = Nothing
            If Not m_Cache.TryGetValue(key, img) Then
                img = DrawTile(Type, Color, Width, Height)
                m_Cache(key) = img
            End If
            Return img
        End SyncLock
    End Function

    ''' <summary>
    ''' A rounded tile in a gradient from a light tint of the mechanic's colour to the colour itself,
    ''' with a darker border. The hover tile is lighter and has a thicker border, so it stands out.
    ''' </summary>
    Private Function DrawTile(ByVal Type As ImageType, ByVal Color As Color, ByVal Width As Integer, ByVal Height As Integer) As Image
        If Color.IsEmpty OrElse Color.A = 0 Then Color = Color.LightSteelBlue
        Dim hover As Boolean = (Type = ImageType.AppointmentBackgroundHover)
        Dim top As Color = Blend(Color, Color.White, If(hover, 0.85, 0.6))
        Dim bottom As Color = Blend(Color, Color.White, If(hover, 0.45, 0.15))
        Dim border As Color = Blend(Color, Color.Black, If(hover, 0.55, 0.35))

        Dim bmp As New Bitmap(Width, Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.Clear(Color.Transparent)
            Dim rect As New Rectangle(1, 1, Width - 3, Height - 3)
            Using path As GraphicsPath = RoundedRectangle(rect, 6)
                Using brush As New LinearGradientBrush(rect, top, bottom, LinearGradientMode.Vertical)
                    g.FillPath(brush, path)
                End Using
                Using pen As New Pen(border, If(hover, 2.0F, 1.0F))
                    g.DrawPath(pen, path)
                End Using
            End Using
        End Using
        Return bmp
    End Function

    Private Shared Function Blend(ByVal c1 As Color, ByVal c2 As Color, ByVal amount As Double) As Color
        Return Color.FromArgb(255, CInt(c1.R + (CInt(c2.R) - c1.R) * amount), CInt(c1.G + (CInt(c2.G) - c1.G) * amount), CInt(c1.B + (CInt(c2.B) - c1.B) * amount))
    End Function

    Private Shared Function RoundedRectangle(ByVal r As Rectangle, ByVal radius As Integer) As GraphicsPath
        Dim d As Integer = radius * 2
        Dim path As New GraphicsPath
        path.AddArc(r.X, r.Y, d, d, 180, 90)
        path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
        path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
        path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
        path.CloseFigure()
        Return path
    End Function
End Class
