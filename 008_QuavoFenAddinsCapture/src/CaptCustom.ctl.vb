Partial Public Class ctlCaptCustom
    Inherits Addins.Capture.CaptureSubPanel

End Class
