' Stand-in for the host's mcPathType enumeration (the values its callers name).
Namespace QuavoFen.IQL.Application
    Public Enum mcPathType
        MC_PATH_USERDOCS = 0
        MeasurementsPath = 1
        OptionsPath = 2
        Settings = 3
        mcAppPath = 4
        mcData = 5
        mcMicroscopyConfigPath = 6
        mcPTImages = 7
        mcPTMacros = 8
        mcPTPath = 9
        mcPTPrivateSettings = 10
        mcPathApp = 11
        mcPathApplication = 12
        mcPathCapture = 13
        mcPathCurrSettings = 14
        mcPathCurrentDocumentsDirectory = 15
        mcPathInitialization = 16
        mcPathTypeCalibrations = 17
        mcSetPath = 18
        mcUserConfigPath = 19
        mcUserInfoPath = 20
    End Enum
End Namespace
