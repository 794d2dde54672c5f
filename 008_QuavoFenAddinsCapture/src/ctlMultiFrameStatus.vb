Partial Class ctlMultiFrameStatus

End Class
