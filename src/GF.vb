''' <summary>
''' Values shared by every screen: each screen's Load publishes itself here, and the met station
''' numbers and year read by GetInfoSPCfile wait here until AERMOD.inp is written.
''' </summary>
Module GF
    Public ProjectScreen As ProjectInfo
    Public EngineScreen As EngineInfo
    Public BuildingScreen As BuildingInfo
    Public ReceptorScreen As ReceptorInfo
    Public RiskScreen As RiskSettings
    Public RunAERMODRiskScreen As RunAERMODHARPScreen
    ' True once the project screen has loaded, so the receptor screen may write risk defaults.
    Public ProjectLoaded As Boolean = False
    Public DICEVersion As String = "1.0"

    Public MetSurfaceNo As String
    Public MetUpperNo As String
    Public MetOnsiteNo As String
    Public MetVersion As String
    Public MetYear As String

    ''' <summary>
    ''' The folder of DICE.exe, where the data files and AERMOD.exe, BPIPPRM.exe and HRACalc.exe
    ''' stand.
    ''' </summary>
    Public Function AppPath() As String
        Return My.Application.Info.DirectoryPath
    End Function
End Module
