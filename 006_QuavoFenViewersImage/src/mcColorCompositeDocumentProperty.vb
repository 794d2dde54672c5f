''' <summary>
''' The part of a colour-composite document that a PropertyChanged event is about.
''' </summary>
Public Enum mcColorCompositeDocumentProperty
    mcccdpImages
    mcccdpColor
    mcccdpOffset
    mcccdpDisplay
    mcccdpBinning
    mcccdpBGImage
End Enum
