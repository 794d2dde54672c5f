' Stand-in for the host's kinds of program folders.
Namespace QuavoFen.IQL.Application
    Public Enum mcPathType
        mcPathApp = 0
        mcPathCurrSettings = 1
        mcPathInitialization = 2
        mcSetPath = 3
        MC_PATH_USERDOCS = 4
        MeasurementsPath = 5
        OptionsPath = 6
        Settings = 7
        mcAppPath = 8
        mcData = 9
        mcMicroscopyConfigPath = 10
        mcPTImages = 11
        mcPTMacros = 12
        mcPTPath = 13
        mcPTPrivateSettings = 14
        mcPathApplication = 15
        mcPathCapture = 16
        mcPathCurrentDocumentsDirectory = 17
        mcPathTypeCalibrations = 18
        mcUserConfigPath = 19
        mcUserInfoPath = 20
    End Enum
End Namespace
