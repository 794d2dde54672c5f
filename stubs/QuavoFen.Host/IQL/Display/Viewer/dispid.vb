' Stand-in for the viewer's property ids (as AxMcView.PropertyChanged tells them).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum dispid
        DISPID_IMCVIEW_FRAMETODISPLAY = 6513
        DISPID_IMCVIEW_SEQUENCEDIRECTION = 11
        DISPID_IMCVIEW_AUTOZOOMMODE = 10
        DISPID_IMCVIEW_MAGNIFICATION = 12
        DISPID_IMCVIEW_PAN = 13
        DISPID_IMCVIEW_SCROLL = 14
    End Enum
End Namespace
