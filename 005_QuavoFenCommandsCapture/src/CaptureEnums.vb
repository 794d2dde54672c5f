''' <summary>
''' Integer enumerations for capture: two database destinations, a set of capture event states,
''' combinable data-node storage flags and HDR exposure-setting methods.
''' </summary>
Public Enum CaptDBDest As Integer
   CaptDBDestTarget = 0
   CaptDBDestSelection = 1
End Enum

Public Enum CaptureEvents As Integer
   CaptureSnap = 0
   CaptureRecording = 1
   CaptureStreamingToMemory = 2
   CaptureStreamingToDisk = 3
   CapturePreviewing = 4
   CaptureWhiteBalancing = 5
   CaptureAutoExposing = 6
   CaptureDone = 7
   CaptureDonePreviewing = 8
   CaptureCancelled = 9
   CaptureUIBlocksCapture = 10
   CaptureRegionSelection = 11
End Enum

Public Enum DataNodeStorageMethods As Integer
   mcdatnsm_NotSpecified = 0
   mcdatnsm_StoreFilepath = 65536
   mcdatnsm_StoreFileData = 131072
   mcdatnsm_StoreCopyFileName = 262144
   ''' <summary>
   ''' Each storage value is one bit (65536, 131072, 262144), so they can be combined; 458752 is
   ''' their sum, with all three bits set.
   ''' </summary>
   mcdatnsm_All = 458752
End Enum

Public Enum HDRCaptureSetExpMethod As Integer
   Automatic = 0
   LowHighExposure = 1
   MiddleExposure = 2
   LowExposure = 3
   HighExposure = 4
End Enum
