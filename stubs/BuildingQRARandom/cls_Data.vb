' Stands in for the maker's BuildingQRARandom library: its distributions (cls_Data.cls_Distribution_),
' drawn by Monte Carlo or Latin hypercube sampling; MathNet.Numerics does the normal distribution.
Imports BuildingQRARandom.SharpNeatLib.Maths

Namespace BuildingQRARandom
    <Serializable()> Public Class cls_Data

        <Serializable()> Public Class cls_Distribution_
            Public Enum DistributionType
                Normal
            End Enum

            <Serializable()> Public Class cls_Normal
                Public U As Double
                Public P As Double
                Public Max As Double
                Public Min As Double
            End Class

            Public Name As String
            Public Type As DistributionType = DistributionType.Normal
            Public Normal As New cls_Normal
            Public SummaryText As String = ""
            ''' <summary>The values drawn by CalculateDistributionValues, indexed 0 to its Upper.</summary>
            Public Values() As Double

            Public Sub New(ByVal Name As String)
                Me.Name = Name
            End Sub

            ''' <summary>
            ''' Draws Upper + 1 values: by plain Monte Carlo when Monte is True, otherwise by Latin
            ''' hypercube sampling (one draw in each of Upper + 1 equal probability bands, in random order).
            ''' Normal values are drawn from the normal distribution cut at Min and Max.
            ''' </summary>
            Public Sub CalculateDistributionValues(ByVal Upper As Integer, ByVal rnd As FastRandom, ByVal Monte As Boolean)
                Dim Probs(Upper) As Double
                Dim i As Integer
                For i = 0 To Upper
                    If Monte Then
                        Probs(i) = rnd.NextDouble
                    Else
                        Probs(i) = (i + rnd.NextDouble) / (Upper + 1)
                    End If
                Next
                If Not Monte Then
                    For i = Upper To 1 Step -1
                        Dim j As Integer = Int(rnd.NextDouble * (i + 1))
                        Dim Temp As Double = Probs(i)
                        Probs(i) = Probs(j)
                        Probs(j) = Temp
                    Next
                End If

                ReDim Values(Upper)
                With Normal
                    Dim Low As Double = MathNet.Numerics.Distributions.Normal.CDF(.U, .P, .Min)
                    Dim High As Double = MathNet.Numerics.Distributions.Normal.CDF(.U, .P, .Max)
                    For i = 0 To Upper
                        Values(i) = MathNet.Numerics.Distributions.Normal.InvCDF(.U, .P, Low + Probs(i) * (High - Low))
                    Next
                End With
            End Sub
        End Class
    End Class
End Namespace
