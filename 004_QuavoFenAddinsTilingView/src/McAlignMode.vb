''' <summary>
''' How Align arranges the tiles: a cascade, rows by increasing or decreasing height, the stage
''' XYZ positions, columns or rows.
''' </summary>
Public Enum McAlignMode
    mcaiCascade
    mcaiHeightIncreasing
    mcaiHeightDecreasing
    mcaiXYZ
    mcaiColumns
    mcaiRows
End Enum
