' Stands in for Managed DirectX's Microsoft.DirectX namespace (Vector3, Matrix, GraphicsStream,
' DirectXException); the matrix work is handed on to System.Numerics, which shares Direct3D's
' row-vector layout.
Imports N = System.Numerics

Namespace Microsoft.DirectX
    Public Structure Vector3
        Public X, Y, Z As Single
        Public Sub New(ByVal valueX As Single, ByVal valueY As Single, ByVal valueZ As Single)
            X = valueX : Y = valueY : Z = valueZ
        End Sub
        Friend Function ToNumerics() As N.Vector3
            Return New N.Vector3(X, Y, Z)
        End Function
        Public Shared Function Length(ByVal source As Vector3) As Single
            Return source.ToNumerics.Length
        End Function
        Public Shared Function Subtract(ByVal left As Vector3, ByVal right As Vector3) As Vector3
            Dim v As N.Vector3 = left.ToNumerics - right.ToNumerics
            Return New Vector3(v.X, v.Y, v.Z)
        End Function
    End Structure

    Public Structure Matrix
        Friend M As N.Matrix4x4
        Friend Sub New(ByVal value As N.Matrix4x4)
            M = value
        End Sub
        Public Shared Function Multiply(ByVal left As Matrix, ByVal right As Matrix) As Matrix
            Return New Matrix(left.M * right.M)
        End Function
        Public Shared Function Scaling(ByVal x As Single, ByVal y As Single, ByVal z As Single) As Matrix
            Return New Matrix(N.Matrix4x4.CreateScale(x, y, z))
        End Function
        Public Shared Function Translation(ByVal x As Single, ByVal y As Single, ByVal z As Single) As Matrix
            Return New Matrix(N.Matrix4x4.CreateTranslation(x, y, z))
        End Function
        Public Shared Function RotationX(ByVal angle As Single) As Matrix
            Return New Matrix(N.Matrix4x4.CreateRotationX(angle))
        End Function
        Public Shared Function RotationY(ByVal angle As Single) As Matrix
            Return New Matrix(N.Matrix4x4.CreateRotationY(angle))
        End Function
        Public Shared Function RotationZ(ByVal angle As Single) As Matrix
            Return New Matrix(N.Matrix4x4.CreateRotationZ(angle))
        End Function
        Public Shared Function RotationYawPitchRoll(ByVal yaw As Single, ByVal pitch As Single, ByVal roll As Single) As Matrix
            Return New Matrix(N.Matrix4x4.CreateFromYawPitchRoll(yaw, pitch, roll))
        End Function
        ''' <summary>Left-handed: the right-handed look-at turned half about Y.</summary>
        Public Shared Function LookAtLH(ByVal cameraPosition As Vector3, ByVal cameraTarget As Vector3, ByVal cameraUpVector As Vector3) As Matrix
            Return New Matrix(N.Matrix4x4.CreateLookAt(cameraPosition.ToNumerics, cameraTarget.ToNumerics, cameraUpVector.ToNumerics) * N.Matrix4x4.CreateScale(-1, 1, -1))
        End Function
        ''' <summary>Left-handed, depth 0 at the near plane and 1 at the far plane; a near plane of 0 is allowed.</summary>
        Public Shared Function PerspectiveFovLH(ByVal fieldOfViewY As Single, ByVal aspectRatio As Single, ByVal znearPlane As Single, ByVal zfarPlane As Single) As Matrix
            Dim ys As Single = 1 / Math.Tan(fieldOfViewY / 2)
            Dim q As Single = zfarPlane / (zfarPlane - znearPlane)
            Return New Matrix(New N.Matrix4x4(ys / aspectRatio, 0, 0, 0, 0, ys, 0, 0, 0, 0, q, 1, 0, 0, -znearPlane * q, 0))
        End Function
    End Structure

    Public Class GraphicsStream
        ''' <summary>
        ''' Close and Dispose do nothing in this stub, unlike Managed DirectX, whose GraphicsStream
        ''' is a Stream that releases its data when closed.
        ''' </summary>
        Public Sub Close()
        End Sub
        Public Sub Dispose()
        End Sub
    End Class

    Public Class DirectXException
        Inherits Exception
        Public ErrorString As String = ""
        Public ErrorCode As Integer
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
End Namespace
