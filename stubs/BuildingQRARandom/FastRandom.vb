' Stands in for the maker's BuildingQRARandom library: its FastRandom generator, handing on to System.Random.
Namespace BuildingQRARandom.SharpNeatLib.Maths
    ''' <summary>A random generator whose sequence is the same for the same seed.</summary>
    <Serializable()> Public Class FastRandom
        Private ReadOnly Rnd As System.Random

        Public Sub New(ByVal Seed As Integer)
            Rnd = New System.Random(Seed)
        End Sub

        ''' <summary>The next value, from 0 up to but not including 1.</summary>
        Public Function NextDouble() As Double
            Return Rnd.NextDouble()
        End Function
    End Class
End Namespace
