Namespace MathsLibrary
    Public Module Maths
        ''' <summary>A full turn in radians.</summary>
        Public Const PI2 As Double = 2 * Math.PI
    End Module
End Namespace
