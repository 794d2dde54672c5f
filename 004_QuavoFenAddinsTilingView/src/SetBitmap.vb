Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display
Imports QuavoFen.IQL.Display.Overlays

''' <summary>
''' Turns placeholder rectangles that carry McUserData into bitmap objects on the same overlay,
''' and refreshes the image of existing bitmap objects.
''' </summary>
Public Class SetBitmap
  Inherits OneInputCommand(Of Object)

  Public Property Document As McTilingDocument = Nothing


  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Input may be one graph object, a list of them, a tiling document (its overlay is used) or an
  ''' overlay.
  ''' </summary>
  Private Sub SetBitmap_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
    ' Schedule a SetBitmap command per displayed tile: the number of SetBitmap commands to schedule, so that the 1st tile is displayed ASAP
    Dim go = TryCast(Input.Value, McGraphObj)
    If go IsNot Nothing Then
      Process(go)
    ElseIf TypeOf Input.Value Is System.Collections.IList Then
      '	Process data for an overlay object
      For Each go In DirectCast(Input.Value, System.Collections.IEnumerable)
        Process(go)
      Next
    Else
      If TypeOf Input.Value Is McTilingDocument Then
        Document = DirectCast(Input.Value, McTilingDocument)
        Process(Document.Overlay)
      Else
        ' Any other input gives Nothing here, which the overlay overload ignores.
        Process(TryCast(Input.Value, McGraphOverlay))
      End If
    End If
  End Sub

  Private Sub Process(go As McGraphObj)
    If IsFrameObjectToProcess(go) Then
      ' if rect
      If go.ClassName = "McGraphObjRect" Then
        ' Convert selectionrect info bitmap info
        CreateBitmap(DirectCast(go, McGraphObjRect))

        ' Remove selectionrect
        go.Style(CType(4096, mcGraphObjStyle)) = False 'cause the selection rectangle is not removed if below true
        ' The bitmap created above has taken over the McUserData, so the rectangle keeps none
        ' when it is removed.
        go.UserData = Nothing
        go.Remove(True)
      ElseIf go.ClassName = "McGraphObjBitmap" Then
        Dim data = DirectCast(go.UserData, McUserData)
        Dim goBitmap = DirectCast(go, McGraphObjBitmap)
        goBitmap.SetBitmap(data.Image, data.FrameIndex, CType(81, mcGraphObjBitmapOptions))
        ' The rectangle shows only when a Document is set and its Boundaries is on. A bitmap
        ' left with ShowRectangle False is skipped by IsFrameObjectToProcess in later passes.
        goBitmap.ShowRectangle = If(Document Is Nothing OrElse Not Document.Boundaries, False, True)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Splits the qualifying objects into batches of 20, one child command each, so the first tiles
  ''' appear early. Example: 45 objects give 20, 20, 5. With an exact multiple of 20, or no
  ''' objects, the last batch is empty and its command processes nothing.
  ''' </summary>
  Private Sub Process(ByVal ov As McGraphOverlay)
    If ov IsNot Nothing Then
      'Build a list of at most 20 big rectangles so that thumbnail and info are shown in GUI ASAP
      Dim groupList As New List(Of Object)
      Dim bigRectList As New List(Of Object)
      groupList.Add(bigRectList)
      ov.SetEnumFilter(mcGraphOverlayEnumWhat.mcGraphOverlayEnumWhatGraphObjs, "", -1)
      For Each go As McGraphObj In ov
        If IsFrameObjectToProcess(go) Then
          bigRectList.Add(go)
          ' More than 19 means 20 objects: the batch is closed and a new one is started.
          If bigRectList.Count > 19 Then
            bigRectList = New List(Of Object)
            groupList.Add(bigRectList)
          End If
        End If
      Next
      For Each list In groupList
        'Process bigRectList using the SetBitmap command
        Dim cmd As New SetBitmap
        cmd.Input.Value = list
        cmd.Parent = Me
        ' Children inherit Document so their ShowRectangle follows the same Boundaries setting.
        cmd.Document = Document
        cmd.IsHidden = True
        cmd.IsRecordable = False
        cmd.Schedule(CType(2, ThreadAffinity))
      Next
    End If
  End Sub


  ''' <summary>
  ''' Only visible objects on an overlay that carry McUserData qualify. Bitmaps also need
  ''' ShowRectangle on.
  ''' </summary>
  Private Function IsFrameObjectToProcess(ByVal go As McGraphObj) As Boolean
    If go IsNot Nothing AndAlso go.Overlay IsNot Nothing AndAlso TypeOf go.UserData Is McUserData AndAlso (go.Style(mcGraphObjStyle.mcGraphObjStyleSelectedInvisible) = False) Then
      If go.ClassName = "McGraphObjBitmap" Then
        If Not CType(go, McGraphObjBitmap).ShowRectangle Then
          Return False
        End If
      End If
      Return True
    End If
    Return False
  End Function


  Private Sub CreateBitmap(ByVal rect As McGraphObjRect)
    'Create bitmap on the same overlay with the same coordinates
    Dim bmp As McGraphObjBitmap = DirectCast(rect.Overlay.Add("McGraphObjBitmap", 0, True), McGraphObjBitmap)
    ' Read before anything else, because the caller removes the rectangle after this returns;
    ' the bitmap joins the same group.
    Dim gp = rect.MemberOfGroup(mcGraphObjGroupType.mcGraphObjGroupTypeGroup)

    Dim data = DirectCast(rect.UserData, McUserData)
    ' With the McUserData carried over, the bitmap still qualifies for later passes, which
    ' reload it from Image and FrameIndex.
    bmp.UserData = data
    bmp.Style(mcGraphObjStyle.mcGraphObjStyleSquare Or mcGraphObjStyle.mcGraphObjStyleDontDispose) = CType(8, mcGraphObjStyle)
    bmp.SetBitmap(data.Image, data.FrameIndex, CType(81, mcGraphObjBitmapOptions))

    Dim x, y As Single
    ' Handles 1 and 5 are the pair ComparerHeightID reads as top-left and bottom-right. Copying
    ' them gives the bitmap the rectangle's bounds.
    rect.GetHandle(1, x, y)
    bmp.SetHandle(1, x, y, False, False)
    rect.GetHandle(5, x, y)
    bmp.SetHandle(5, x, y, False, False)

    If gp IsNot Nothing Then gp.Group(bmp)
    bmp.Square = rect.Square
    bmp.Selected = rect.Selected
    bmp.ShowRectangle = If(Document Is Nothing OrElse Not Document.Boundaries, False, True)
    ' Force the dispose on delete if bitmap is not in a SM and Document is not set
    bmp.Style(mcGraphObjStyle.mcGraphObjStyleDisposeOnDeleteWithoutSharedMemory) = rect.Style(mcGraphObjStyle.mcGraphObjStyleDisposeOnDeleteWithoutSharedMemory)
    ' Force the force shared memory property (needed to keep image on the stack)
    bmp.Style(mcGraphObjStyle.mcGraphObjStyleForceSharedMemory) = rect.Style(mcGraphObjStyle.mcGraphObjStyleForceSharedMemory)
    bmp.Style(mcGraphObjStyle.mcGraphObjStyleDontDeleteGroupOnDelete) = False
    bmp.Style(mcGraphObjStyle.mcGraphObjStyleForceQueueAsUserInteractionQueue) = False
    bmp.Style(CType(128, mcGraphObjStyle)) = False
    bmp.Style(mcGraphObjStyle.mcGraphObjStyleAllHandles) = mcGraphObjStyle.mcGraphObjStyleAllHandles
    bmp.Style(mcGraphObjStyle.mcGraphObjStyleFollowUserDataBitmapFile) = mcGraphObjStyle.mcGraphObjStyleFollowUserDataBitmapFile
    'build text label
    bmp.LabelObject.Text = rect.LabelObject.Text
    bmp.LabelObject.ZoomWithImage = False
    bmp.LabelObject.ZoomWithImageLimit = 25 '%
    bmp.LabelObject.Font = rect.LabelObject.Font
    bmp.LabelObject.FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleTransparent
    bmp.LabelObject.TextColor = rect.LabelObject.TextColor
    bmp.LabelObject.TextControlFlags(&HFFFFFFFF) = rect.LabelObject.TextControlFlags(&HFFFFFFFF)
    ' Called last, after geometry, styles and label are all set.
    bmp.NotifyCreationComplete()
  End Sub

  Public Shared Function CreateAndSchedule(ByVal param As Object, Optional ByVal threadAffinity As ThreadAffinity = ThreadAffinity.Gui) As SetBitmap
    Dim cmd As New SetBitmap
    cmd.Input.Value = param
    cmd.IsHidden = True
    cmd.IsRecordable = False
    cmd.Schedule(threadAffinity)
    Return cmd
  End Function
End Class
