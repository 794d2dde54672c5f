Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display
Imports DevComponents.DotNetBar

''' <summary>
''' Command that puts a frame thumbnail on a DotNetBar ButtonItem. Input is either one McImage,
''' using FrameIndex and ButtonItem, or a sequence of (image, frame index, button) entries.
''' </summary>
Public Class SetThumbnail
  Inherits OneInputCommand(Of Object)


  <CommandParameterAttribute()> _
  Public Property FrameIndex As Integer


  Public Property ButtonItem As DevComponents.DotNetBar.ButtonItem = Nothing


  Public Sub New()
    MyBase.New()
  End Sub


  Private Sub SetThumbnail_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
    If TypeOf Input.Value Is McImage Then
      ButtonItem.Image = CreateThumbnail(DirectCast(Input.Value, McImage), FrameIndex)
    Else
      ' Each entry is read by position as image, frame index, button. Each one becomes its own
      ' hidden child command, so every button is updated separately.
      For Each elem In DirectCast(Input.Value, System.Collections.IEnumerable)
        Dim cmd As New SetThumbnail
        cmd.Input.Value = elem(0)
        cmd.FrameIndex = elem(1)
        cmd.ButtonItem = elem(2)
        cmd.Parent = Me
        cmd.IsHidden = True
        cmd.IsRecordable = False
        cmd.Schedule()
      Next
    End If
  End Sub

  ''' <summary>
  ''' The longer side becomes 26 pixels and the other keeps the aspect ratio. Example: 1024x512
  ''' gives 26x13.
  ''' </summary>
  Private Function CreateThumbnail(image As McImage, frameIndex As Long) As Bitmap
    Dim bitmap As Bitmap = Nothing        ' Bitmap to put the displayed thumbnail. Nothing by default.
    Dim picture As stdole.Picture         ' Temporary picture containing the displayed thumbnail.
    '	The defaut thumbnail size
    Dim nThumbnailSize As Integer = 26

    Dim _imageDisplay As New McDisplayClass

    _imageDisplay.ImageToDisplay = image

    '	Resize the viewer to the image size
    If image.Width > image.Height Then
      _imageDisplay.DisplayedWidth = nThumbnailSize
      _imageDisplay.DisplayedHeight = nThumbnailSize * image.Height / image.Width
    Else
      _imageDisplay.DisplayedWidth = nThumbnailSize * image.Width / image.Height
      _imageDisplay.DisplayedHeight = nThumbnailSize
    End If

    ' White fill around and outside the image, so the part of the 26-pixel box not covered by
    ' the image shows as white.
    _imageDisplay.FillColors(mcWhichFillColors.mcDisplayFillColorsAround) = RGB(255, 255, 255)
    _imageDisplay.FillColors(mcWhichFillColors.mcDisplayFillColorsOutside) = RGB(255, 255, 255)
    _imageDisplay.AutoZoomMode = mcAutoZoomMode.mcAutoZoomModeFitDoNotResize

    _imageDisplay.FrameToDisplay = frameIndex

    ' Render before ImageToDisplay is released below; afterwards the display no longer holds the
    ' image.
    picture = _imageDisplay.CreatePicture(True)

    ' Dispose object because released when Dispose of whole list is done
    _imageDisplay.ImageToDisplay = Nothing
    _imageDisplay = Nothing

    ' Get the native handle of the image created within the StdPicture object
    Dim hBmp As New IntPtr(picture.Handle)

    ' Create a new System.Drawing.Bitmap using the copy of the native handle
    ' now owned by this instance.
    bitmap = System.Drawing.Image.FromHbitmap(hBmp)

    Return bitmap
  End Function


  ''' <summary>
  ''' Sets only Input, so it suits the sequence form, where each child takes its frame index and
  ''' button from its entry. Runs on the GUI thread.
  ''' </summary>
  Public Shared Function CreateAndSchedule(ByVal param As Object) As SetThumbnail
    Dim cmd As New SetThumbnail
    cmd.Input.Value = param
    cmd.IsHidden = True
    cmd.IsRecordable = False
    cmd.Schedule(ThreadAffinity.Gui)
    Return cmd
  End Function
End Class
