' Stand-in for the host's mcPathType: the folders that McApplication.Path gives (several names for one folder).
Namespace QuavoFen.IQL.Application
    Public Enum mcPathType
        mcAppPath = 0
        mcPathApplication = 1
        mcUserInfoPath = 2
        mcUserConfigPath = 3
        mcPathTypeCalibrations = 4
        Settings = 5
    End Enum
End Namespace
