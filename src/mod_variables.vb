''' <summary>
''' Holds program-wide shared state: the selected case, status flags, an auto-load string and which
''' AppType mode the program runs in.
''' </summary>
Module mod_variables
    Public SelectedCase As TTAMdataCls_00
    Public Key_Code As String
    Public AlvifenTTAM_installed As Boolean
    Public Form_Changed As Boolean
    Public stopUNLOAD As Boolean
    Public AutoLoadString As String


    'ACTION TYPE
    Public Name As String
    Public Enum AppType
        TTAM
        TSAM
        TSEA
        BuildingQRA
    End Enum
    Public Type As AppType

    Public MovieRunning As Boolean
End Module
