''' <summary>
''' A view that carries an active data overlay (the frame time stamp drawn over the live image);
''' capture reaches it through the active window's document view.
''' </summary>
Public Interface IMcActiveDataOverlay
    ReadOnly Property ActiveDataOverlay() As McActiveDataOverlay
End Interface
