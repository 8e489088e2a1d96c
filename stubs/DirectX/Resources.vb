' Stands in for Managed Direct3D's Font, Texture, Surface and SurfaceLoader
' (Microsoft.DirectX.Direct3D): text is drawn with System.Drawing on the device's back buffer, a
' Surface is that bitmap, and SurfaceLoader.Save writes it as PNG.
Imports System.Drawing

Namespace Microsoft.DirectX.Direct3D
    Public Class Font
        Private ReadOnly Device As Device
        Private ReadOnly GdiFont As System.Drawing.Font
        Public Sub New(ByVal device As Device, ByVal font As System.Drawing.Font)
            Me.Device = device
            GdiFont = font
        End Sub
        Public Function DrawText(ByVal sprite As Object, ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal color As Color) As Integer
            Using br As New SolidBrush(color)
                Device.Canvas.DrawString(text, GdiFont, br, x, y)
            End Using
            Return GdiFont.Height
        End Function
    End Class

    Public Class Texture
    End Class

    Public Class Surface
        Friend ReadOnly Bitmap As Bitmap
        Friend Sub New(ByVal bitmap As Bitmap)
            Me.Bitmap = bitmap
        End Sub
    End Class

    Public NotInheritable Class SurfaceLoader
        Public Shared Sub Save(ByVal destFile As String, ByVal destFormat As ImageFileFormat, ByVal srcSurface As Surface)
            Using fs As New IO.FileStream(destFile, IO.FileMode.Create)
                srcSurface.Bitmap.Save(fs, Imaging.ImageFormat.Png)
            End Using
        End Sub
    End Class
End Namespace
