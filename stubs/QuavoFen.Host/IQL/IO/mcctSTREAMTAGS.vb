' Stand-in for the file stream's tag ids (the tags a file keeps beside its pixels).
Namespace QuavoFen.IQL.IO
    Public Enum mcctSTREAMTAGS
        mcctNone = 0
        mcctSTREAMTAGS_Software = 305
        mcctSTREAMTAGS_ExifIFD = 34665
        mcctSTREAMTAGS_GPSIFD = 34853
        mcctSTREAMTAGS_MetaMorph = 33628
        mcctSTREAMTAGS_MicroManager = 51123
        mcctSTREAMTAGS_IJIDescription = 270
        mcctSTREAMTAGS_IJIMetadata = 50839
        mcctSTREAMTAGS_IJIMetadataByteCounts = 50838
        mcctSTREAMTAGS_audittrail = 65000
    End Enum
End Namespace
