''' <summary>
''' How best fit (or true range) sets the display levels of the channels of a colour composite:
''' each channel on its own, all to the extremes of the channels, or all to their average.
''' </summary>
Public Enum mcColorCompositeBestFitOptions
    mcccbfoSeparately
    mcccbfoExtremes
    mcccbfoAverage
End Enum
