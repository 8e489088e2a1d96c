''' <summary>
''' Serializable holder pairing an Exits reference with five Single values.
''' </summary>
<System.Serializable()> Public Class PossibleExit
    Public TD, Width, Width_F, TD_F, P As Single
    Public ExitRef As Exits
End Class
