' Stand-in for the host's mcPathType: the folders that McApplication.Path gives (several names for one folder).
Namespace QuavoFen.IQL.Application
    Public Enum mcPathType
        mcAppPath = 0
        mcPathApplication = 10
        mcUserInfoPath = 11
        mcUserConfigPath = 12
        mcPathTypeCalibrations = 13
        Settings = 14
        mcPathApp = 0
        mcPathCurrSettings = 1
        mcPathInitialization = 2
        mcSetPath = 3
        MC_PATH_USERDOCS = 4
        MeasurementsPath = 5
        OptionsPath = 6
        mcData = 7
        mcMicroscopyConfigPath = 8
        mcPTImages = 9
        mcPTMacros = 15
        mcPTPath = 16
        mcPTPrivateSettings = 17
        mcPathCapture = 18
        mcPathCurrentDocumentsDirectory = 19
    End Enum
End Namespace
