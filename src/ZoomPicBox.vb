' Shows an image in a scrollable control, scaled by a zoom factor. Setting Image or Zoom resizes
' the scrollable area to the scaled image size and asks for a repaint. OnPaint then draws the
' image in its own pixel coordinates through a transform that applies the zoom and the scroll
' offset.
Imports System.Drawing.Drawing2D
Public Class ZoomPicBox
    Inherits ScrollableControl

    Private aImage As Image

    Public _zoom As Single = 1.0F

    Public Property Image() As Image
        Get
            Return aImage
        End Get
        Set(ByVal Value As Image)
            aImage = Value
            UpdateScaleFactor()
            Invalidate()
        End Set
    End Property

    Public Property Zoom() As Single
        Get
            Return _zoom
        End Get
        Set(ByVal Value As Single)
            ' Zoom is held at 0.00001 or above, so OnPaint never divides the scroll offset by
            ' zero.
            If Value < 0 OrElse Value < 0.00001 Then
                Value = 0.00001
            End If
            _zoom = Value
            UpdateScaleFactor()
            Invalidate()
        End Set
    End Property

    Private Sub UpdateScaleFactor()
        If aImage Is Nothing Then
            ' With no image there is nothing to scroll, so the minimum scroll size is cleared.
            AutoScrollMargin = Size
            AutoScrollMinSize = Size.Empty
        Else
            ' Adding 0.5 rounds the scaled size: a 101 px width at zoom 1.5 gives 151.5 + 0.5 =
            ' 152.
            AutoScrollMinSize = New Size(CInt(aImage.Width * _zoom + 0.5F), _
            CInt(aImage.Height * _zoom + 0.5F))
        End If
    End Sub

    Private aInterpolationMode As InterpolationMode = InterpolationMode.High

    Public Property InterpolationMode() As InterpolationMode
        Get
            Return aInterpolationMode
        End Get
        Set(ByVal Value As InterpolationMode)
            ' No repaint is requested here, so a new mode shows only on the next paint.
            aInterpolationMode = Value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If aImage Is Nothing Then
            MyBase.OnPaintBackground(e)
            Return
        End If
        ' add the scroll offset to the matrix
        Dim aMatrix As Matrix = New Matrix(_zoom, 0, 0, _zoom, 0, 0)
        ' Translate is applied before the scale, so the offset is scaled by zoom; at zoom 2, a
        ' scroll of -300 becomes -150 here and -300 on screen.
        aMatrix.Translate(AutoScrollPosition.X / _zoom, _
        AutoScrollPosition.Y / _zoom)
        '"AutoScrollPosition" podzielić przez "_zoom"
        e.Graphics.Transform = aMatrix
        aMatrix.Dispose()

        e.Graphics.InterpolationMode = aInterpolationMode

        e.Graphics.DrawImage(aImage, New Rectangle(0, 0, _
        aImage.Width, aImage.Height), _
        0, 0, aImage.Width, aImage.Height, GraphicsUnit.Pixel)
        MyBase.OnPaint(e)
    End Sub

    Public Sub New()
        ' Painting is done here in OnPaint, double-buffered, and the control repaints on every
        ' resize.
        Me.SetStyle( _
        ControlStyles.UserPaint Or _
        ControlStyles.AllPaintingInWmPaint Or _
        ControlStyles.DoubleBuffer Or _
        ControlStyles.ResizeRedraw, True)
        AutoScroll = True
    End Sub

End Class
