' Keeps named text objects on a graphic overlay attached to whatever image a viewer shows, chiefly
' one named "FrameTime" that displays a frame's date and time in local time. When the viewer
' reports a new image, the overlay named "ActiveDataOverlay" is fetched or created on it, and the
' stamp is shown or hidden according to the "Capture"/"ActiveOverlay" settings. Frame changes or
' timer ticks then read a frame date into m_DatePrev and write it into the "FrameTime" text. Each
' object is tracked in a dictionary by name, and the same name is stored in its graphic object's
' UserData so it can be found again or dropped when the overlay deletes it. Style and position are
' applied through dirty flags, so changes made while the stamp is hidden are applied once it is
' shown.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Commands
Imports QuavoFen.IQL.IO

Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop

Imports System.Windows.Forms
Imports Microsoft.Win32

Public Class McActiveDataOverlay

    ''' <summary>
    ''' Add builds objects only for Text; for any other value it returns Nothing.
    ''' </summary>
    Public Enum ActiveGraphObjType
        Bitmap
        Ellipse
        Line
        Rectangle
        Polygon
        Point
        Text
    End Enum

    ''' <summary>
    ''' With UpdateOnFrameChange, changes to the viewer's frame-to-display property refresh the
    ''' stamp; in the other modes those changes are ignored and the timer set up through
    ''' UpdateInterval drives updates.
    ''' </summary>
    Public Enum UpdateMethod
        UpdateManually
        UpdateOnFrameChange
        UpdateOnTimeInterval
    End Enum

    Private m_Application As McApplication
    Private WithEvents m_View As McView
    Private m_Image As McImage
    Private WithEvents m_ActiveDataOverlay As McGraphOverlay

    Private m_UpdateMethod As UpdateMethod
    Private WithEvents m_Timer As Timer
    Private m_UpdateInterval As Integer
    Private m_GraphicObjectType As ActiveGraphObjType
    Private m_LayerNumber As Integer
    Private m_Opacity As Integer

    Private m_bEtimeInitialized As Boolean
    ''' <summary>
    ''' Last time shown, in local time; ApplyCaptureTextStyleSettings re-renders the text from it
    ''' whenever appearance is reapplied.
    ''' </summary>
    Private m_DatePrev As DateTime

    ''' <summary>
    ''' Only stored and returned through ElapsedTimeStartRef in this class.
    ''' </summary>
    Private m_DateStart As DateTime

    Private m_GraphObj As McGraphObj = Nothing

    ' Active data overlay objects
    Private m_GraphObjects As Dictionary(Of String, McActiveDataOvlObject)

    Public Property ElapsedTimeStartRef() As DateTime
        Get
            Return Me.m_DateStart
        End Get
        Set(ByVal value As DateTime)
            Me.m_DateStart = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the mode; the frame-change handler reads m_UpdateMethod each time it fires, so a
    ''' change takes effect on the next event.
    ''' </summary>
    Public Property UseUpdateMethod As UpdateMethod
        Get
            Return (m_UpdateMethod)
        End Get
        Set(ByVal Method As UpdateMethod)
            m_UpdateMethod = Method
            Select Case m_UpdateMethod
                Case UpdateMethod.UpdateManually
                    ' POST. The user code must refresh the time display when required (when it changes)
                Case UpdateMethod.UpdateOnFrameChange
                    ' POST. The viewer's frame changed event maintains the time display up to date.
                Case UpdateMethod.UpdateOnTimeInterval
            End Select
        End Set
    End Property

    ''' <summary>
    ''' A positive value arms the timer with that many milliseconds, for example 500 gives a tick
    ''' every half second; zero or a negative value stops the timer and refreshes the stamp once
    ''' right away. The field is stored after the timer is set.
    ''' </summary>
    Public Property UpdateInterval As Integer
        Get
            Return (m_UpdateInterval)
        End Get
        Set(ByVal Interval As Integer)
            If Interval > 0 Then
                m_Timer.Interval = Interval
                m_Timer.Enabled = True
            Else
                m_Timer.Enabled = False
                Me.HandleFrameChanged()
            End If
            m_UpdateInterval = Interval
        End Set
    End Property

    ''' <summary>
    ''' When the image changes while an overlay is held, the old entries are cleared and the overlay
    ''' reference released before the new overlay is attached; passing Nothing leaves the class with
    ''' neither an image nor an overlay.
    ''' </summary>
    Private Sub SetImageToDisplay(ByVal image As McImage)

        If Not m_Image Is image AndAlso m_ActiveDataOverlay IsNot Nothing Then
            ClearGraphObjects()
        End If

        m_Image = image

        If image Is Nothing Then
            Exit Sub
        End If

        ' Fetched or created before the stamp is shown, because Add returns Nothing while no
        ' overlay is held.
        m_ActiveDataOverlay = GetOverlay(m_Image, "ActiveDataOverlay", True)

        ' Set date-time stamp visible/invisible
        Dim bDateTimeStamp As Boolean = CBool(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_Visible", False))
        DisplayDateTime(bDateTimeStamp)

    End Sub


    ''' <summary>
    ''' Removes only the dictionary entries; nothing here deletes graphic objects from the overlay,
    ''' so AddTextObject can find them again by UserData if the same image returns. Errors are
    ''' logged, not rethrown.
    ''' </summary>
    Private Sub ClearGraphObjects()
        Dim GrObjOvl As McActiveDataOvlObject
        Dim i As Integer
        Try

            If Not m_GraphObjects Is Nothing AndAlso m_ActiveDataOverlay IsNot Nothing Then

                If m_ActiveDataOverlay IsNot Nothing Then

                    For i = 0 To m_GraphObjects.Count - 1
                        GrObjOvl = m_GraphObjects.Values(i)
                    Next

                End If

                ' Clear the dictionary
                m_GraphObjects.Clear()

            End If
        Catch ex As System.Exception
            My.Application.Log.WriteException(ex)
        End Try

        ' And release the overlay
        Try
            ' Setting this WithEvents field to Nothing also detaches its handler, so deletions on
            ' the old overlay stop reaching ObjectAboutToBeDeleted.
            m_ActiveDataOverlay = Nothing
        Catch ex As System.Exception
            My.Application.Log.WriteException(ex)
        End Try

    End Sub

    ' When the viewer's active image changes the frame time overlay object
    ' is placed on the newly displayed image
    Private Sub m_View_PropertyChanged(lPropertyDispID As mcViewPropertyDispID) Handles m_View.PropertyChanged

        ' Only the image-to-display and frame-to-display properties are handled; other property
        ' changes are ignored.
        Select Case lPropertyDispID
            Case mcViewPropertyDispID.mcViewPropImageToDisplay

                SetImageToDisplay(m_View.ImageToDisplay)

            Case mcViewPropertyDispID.mcViewPropFrameToDisplay

                If m_UpdateMethod = UpdateMethod.UpdateOnFrameChange Then
                    HandleFrameChanged(m_View.FrameToDisplay)
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Any negative index, including the default, reads frame -2 from the image; an index from 0 to
    ''' FrameCount - 1 reads that frame. An index at or past FrameCount leaves m_DatePrev unchanged,
    ''' so with 10 frames, index 12 redisplays the previous time.
    ''' </summary>
    Private Sub HandleFrameChanged(Optional ByVal FrameIndex As Integer = -2)

        If m_Image Is Nothing Then
            Exit Sub
        End If

        If FrameIndex < 0 Then
            m_DatePrev = m_Image.Frame(-2).Date.ToLocalTime()
        ElseIf FrameIndex >= 0 AndAlso FrameIndex < m_Image.FrameCount Then
            m_DatePrev = m_Image.Frame(FrameIndex).Date.ToLocalTime()
        End If

        ' Has no effect until a "FrameTime" object exists in the dictionary.
        DisplayTime(m_DatePrev)

    End Sub

    Private Sub m_Timer_Tick(sender As System.Object, e As System.EventArgs) Handles m_Timer.Tick
        ' Uses the same frame -2 read as the default argument.
        HandleFrameChanged(-2)
    End Sub


    ''' <summary>
    ''' Returns Nothing when no overlay is held, that is when no image is shown; a name that is
    ''' already registered returns its existing object rather than a second one.
    ''' </summary>
    Public Function Add(ByVal Name As String, Optional ByVal Type As ActiveGraphObjType = ActiveGraphObjType.Text, Optional ByVal X As Integer = -1, Optional ByVal Y As Integer = -1, Optional ByVal Layer As Integer = 0, Optional ByVal DefaultValue As Object = Nothing) As McActiveDataOvlObject


        Dim Result As McActiveDataOvlObject = Nothing

        If Not m_ActiveDataOverlay Is Nothing Then

            Select Case Type
                Case ActiveGraphObjType.Text
                    If DefaultValue Is Nothing Then
                        ' A missing default becomes a single space before it reaches
                        ' AddTextObject's String parameter.
                        DefaultValue = " "
                    End If
                    Result = AddTextObject(Name, DefaultValue, X, Y, Layer)
            End Select
        End If

        Add = Result

    End Function


    ''' <summary>
    ''' Unknown names give Nothing, not an exception.
    ''' </summary>
    Public Function GetItem(ByVal Name As String) As McActiveDataOvlObject
        If m_GraphObjects.ContainsKey(Name) Then
            Return m_GraphObjects(Name)
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Lookup errors are swallowed and treated as a missing overlay, which is then created under
    ''' the given name when CreateIfMissing is True. ViewerGroupsToTrack is set to 1 on found and
    ''' created overlays alike, each time this runs.
    ''' </summary>
    Private Function GetOverlay(ByVal Image As McImage, ByVal OverlayName As String, Optional ByVal CreateIfMissing As Boolean = True) As McGraphOverlay

        Dim Overlay As McGraphOverlay = Nothing

        If Image Is Nothing Then
            Return Nothing
        End If

        Try
            Overlay = m_Application.GetOperator(OverlayName, Image)
        Catch
            'Trap the error.
        End Try


        If Overlay Is Nothing And CreateIfMissing Then
            Overlay = m_Application.CreateOperator("McGraphOverlay", Image, OverlayName)
        End If

        If Not Overlay Is Nothing Then
            Overlay.Views.ViewerGroupsToTrack = 1
        End If

        Return (Overlay)

    End Function


    ''' <summary>
    ''' Writes nothing while the stamp has never been made visible, because DisplayText does not
    ''' create objects.
    ''' </summary>
    Public Sub DisplayTime(ByVal time As DateTime)

        DisplayText("FrameTime", Controls.Common.Vb.Common.FormatTime(time))

    End Sub
    ''' <summary>
    ''' Unknown names are ignored silently; this only updates objects already in the dictionary.
    ''' </summary>
    Public Sub DisplayText(ByVal Name As String, ByVal value As String)
        Dim DateTimeOvlObj As McActiveDataOvlObject = Nothing

        If m_GraphObjects.TryGetValue(Name, DateTimeOvlObj) AndAlso DateTimeOvlObj IsNot Nothing Then
            DateTimeOvlObj.Text = value
        End If

    End Sub


    ''' <summary>
    ''' Linear scan in which the first match wins; objects whose UserData cannot be read as a string
    ''' are compared as an empty name.
    ''' </summary>
    Private Function FindGraphObjByName(ByVal name As String) As McGraphObj
        ' find the obj

        Dim grObj As McGraphObj = Nothing
        For Each grObj In m_ActiveDataOverlay
            If GetObjectName(grObj) = name Then
                Return grObj
            End If

        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Three paths: a registered name returns its wrapper unchanged; a name found on the overlay by
    ''' UserData is wrapped with its flags reset, keeping its current styling; otherwise a new text
    ''' object is created, tagged and given default styling. Only a newly created object receives
    ''' DefaultText.
    ''' </summary>
    Private Function AddTextObject(ByVal Name As String, Optional ByVal DefaultText As String = " ", Optional ByVal X As Integer = -1, Optional ByVal Y As Integer = -1, Optional ByVal Layer As Integer = 0) As McActiveDataOvlObject

        Dim GoObj As McGraphObj = Nothing

        Dim Result As McActiveDataOvlObject = Nothing

        If m_GraphObjects.ContainsKey(Name) Then
            Result = m_GraphObjects(Name)
        End If


        Dim bCreated As Boolean = False
        If Result Is Nothing Then
            Result = New McActiveDataOvlObject()

            Result.Type = ActiveGraphObjType.Text

            GoObj = FindGraphObjByName(Name)

            If GoObj Is Nothing Then
                GoObj = m_ActiveDataOverlay.Add("McGraphObjText", 0, True)
                ' FindGraphObjByName and ObjectAboutToBeDeleted both rely on this name tag.
                GoObj.UserData = Name
                bCreated = True
            Else
                ' Assume not dirty
                Result.ResetDitry(McActiveDataOvlObject.eDirtyFlags.All)

            End If

            Result.GraphObj = GoObj
            ' Registered so later calls with this name return this wrapper instead of building
            ' another.
            m_GraphObjects.Add(Name, Result)


        End If


        If bCreated AndAlso Not GoObj Is Nothing Then

            With GoObj

                ' New objects start as white, fully opaque, auto-sized text on a transparent fill;
                ' NotifyCreationComplete is called before the default text is assigned.
                .TextColor = RGB(255, 255, 255)
                .Opacity = 100
                .FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleTransparent
                .AutoSize = True
                .NotifyCreationComplete()

                .Text = DefaultText

            End With
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Conversion failures are swallowed, giving an empty string.
    ''' </summary>
    Private Function GetObjectName(ByVal grObject As McGraphObj) As String
        Dim sName As String = ""
        Try
            ' An error could occur if the UserData property does
            ' not contain a string value.
            sName = CType(grObject.UserData, String)
        Catch ex As System.Exception

        End Try
        Return (sName)
    End Function

    Private Sub m_ActiveDataOverlay_ObjectAboutToBeDeleted(Overlay As McGraphOverlay, [Object] As McGraphObj) Handles m_ActiveDataOverlay.ObjectAboutToBeDeleted

        Dim sName As String = GetObjectName([Object])

        ' Make sure that the dictionary does not have a reference to this object.
        ' Note that since the overlay is already deleting this object,
        ' the effect is just to remove the object from the dictionary
        If Not String.IsNullOrEmpty(sName) Then
            If m_GraphObjects.ContainsKey(sName) Then
                m_GraphObjects.Remove(sName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The given flags are recorded first, so work requested while the stamp is hidden or no image
    ''' is shown stays pending until a later call. Appearance is applied before position, so the
    ''' position step measures the text after its font and text are updated. Each flag is cleared
    ''' only after its part is applied, and NotifyCreationComplete runs only if something changed.
    ''' </summary>
    Private Sub ApplyCaptureTextStyleSettings(ByVal DateTimeOvlObj As McActiveDataOvlObject, ByVal flags As McActiveDataOvlObject.eDirtyFlags)

        If (DateTimeOvlObj Is Nothing) Then
            Exit Sub
        End If

        DateTimeOvlObj.SetDitry(flags)

        ' Change the settings
        If Not DateTimeOvlObj.Visible Then
            ' If not visible, then dont worry now.
            Exit Sub
        End If

        Dim CaptureDateTimeStampText As McGraphObjText = CType(DateTimeOvlObj.GraphObj, McGraphObjText)

        Dim fSize As Double = 0.0
        Dim Multiplier As Double = 0.0

        If m_Image Is Nothing Then
            Exit Sub
        End If

        Dim bRedraw As Boolean = False
        If DateTimeOvlObj.IsDirty(McActiveDataOvlObject.eDirtyFlags.Appearance) Then


            Dim bAutoSize As Boolean = CBool(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_DateTimeAutoText", True))
            ' Auto size scales with image height: a setting of 3 on a 480-pixel image gives 3 *
            ' 480 / 100 = 14.4; the manual setting is used as is. Math.Max below keeps the size at
            ' least 1, so a 20-pixel image giving 0.6 becomes 1.
            If bAutoSize Then
                fSize = CDbl(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_DateTimeAutoTextSize", 3))
                Multiplier = fSize * m_Image.Height / 100
            Else
                Multiplier = CDbl(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_DateTimeTextSize", 10))
            End If


            Dim TextFont As stdole.Font = CType(CaptureDateTimeStampText.Font, stdole.Font)
            With TextFont
                .Name = CStr(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_FontName", "Arial"))
                .Bold = CBool(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_FontBold", False))
                .Italic = CBool(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_FontItalic", False))
                .Size = Math.Max(1, Multiplier)
                .Underline = False
            End With
            CaptureDateTimeStampText.Font = TextFont
            TextFont = Nothing

            With CaptureDateTimeStampText
                .FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleTransparent
                .WordBreak = False
                .ZoomWithImage = True
                .AutoSize = True
                .TextColor = CInt(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_TextColor", RGB(255, 255, 255)))
                .Opacity = 100

                ' The text is rebuilt from the last shown time so the restyled object keeps the
                ' current stamp.
                .Text = Controls.Common.Vb.Common.FormatTime(m_DatePrev)

                ' set the text alignment
                .Style(mcGraphObjStyle.mcGraphObjStyleClippedText) = False
                .Style(mcGraphObjStyle.mcGraphObjStyleWordWrap) = False
            End With

            DateTimeOvlObj.ResetDitry(McActiveDataOvlObject.eDirtyFlags.Appearance)
            bRedraw = True

        End If


        ' Only "TL", "TR", "BL" and "BR" are meaningful; any value other than TL or BL anchors to
        ' the right edge, and any value other than TL or TR anchors to the bottom. For a 640x480
        ' image and 120x20 text, "BR" gives x = 639 - 120 = 519 and y = 479 - 20 = 459.
        If DateTimeOvlObj.IsDirty(McActiveDataOvlObject.eDirtyFlags.Position) Then

            Dim rcCrop As SINGLERECT
            rcCrop.left = 0.0
            rcCrop.top = 0.0
            rcCrop.right = CSng(m_Image.Width - 1)
            rcCrop.bottom = CSng(m_Image.Height - 1)

            Dim txtSize As SINGLEPOINT
            CaptureDateTimeStampText.GetSize(txtSize.x, txtSize.y)

            Dim sPos As String = CStr(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_DateTimeTextPosition", "TL"))


            Dim textPos As LONGPOINT
            ' IIf evaluates both branches and CInt rounds the Single result to the nearest
            ' integer.
            textPos.x = CInt(IIf((sPos = "TL") Or (sPos = "BL"), rcCrop.left, rcCrop.right - txtSize.x))
            textPos.y = CInt(IIf((sPos = "TL") Or (sPos = "TR"), rcCrop.top, rcCrop.bottom - txtSize.y))


            ' The clamps keep the text's top-left within the image for normal sizes; the
            ' upper-bound check runs after the zero check.
            If textPos.x < 0.0 Then
                textPos.x = 0
            End If

            If textPos.x > m_Image.Width - txtSize.x Then
                textPos.x = CInt(m_Image.Width - txtSize.x)
            End If

            If textPos.y < 0.0 Then
                textPos.y = 0
            End If

            If textPos.y > m_Image.Height - txtSize.y Then
                textPos.y = CInt(m_Image.Height - txtSize.y)
            End If

            ' Both handles come from the computed top-left plus the measured size, with the far
            ' corner set before the near corner.
            CaptureDateTimeStampText.SetHandle(mcHandleNumber.mcHandleFarCorner, textPos.x + txtSize.x, textPos.y + txtSize.y, False, False)
            CaptureDateTimeStampText.SetHandle(mcHandleNumber.mcHandleNearCorner, textPos.x, textPos.y, False, False)

            DateTimeOvlObj.ResetDitry(McActiveDataOvlObject.eDirtyFlags.Position)
            bRedraw = True

        End If

        If bRedraw Then
            CaptureDateTimeStampText.NotifyCreationComplete()
        End If

    End Sub

    ''' <summary>
    ''' With bCreate False this only looks up. On creation, m_DatePrev is seeded from frame -2
    ''' unless timer mode is active or no image is held, in which case it is the current time. Add
    ''' can still return Nothing when no overlay exists.
    ''' </summary>
    Private Function GetFrameTimeObj(Optional ByVal bCreate As Boolean = True) As McActiveDataOvlObject
        Dim DateTimeOvlObj As McActiveDataOvlObject = Me.GetItem("FrameTime")

        If DateTimeOvlObj Is Nothing Then
            If bCreate Then
                DateTimeOvlObj = Add("FrameTime")
                If m_UpdateMethod <> UpdateMethod.UpdateOnTimeInterval AndAlso Not m_Image Is Nothing Then
                    m_DatePrev = m_Image.Frame(-2).Date.ToLocalTime()
                Else
                    m_DatePrev = Now
                End If

                ' This gets rid of the dirty flags in the objects
                If DateTimeOvlObj IsNot Nothing Then
                    ' Applying every pending flag renders the new object once with current
                    ' settings and clears its flags.
                    ApplyCaptureTextStyleSettings(DateTimeOvlObj, DateTimeOvlObj.DirtyFlags)
                End If

            End If
        End If

        Return DateTimeOvlObj

    End Function

    ''' <summary>
    ''' Showing creates the object if needed and applies flags left pending while it was hidden;
    ''' hiding never creates it.
    ''' </summary>
    Private Sub DisplayDateTime(ByVal bVisible As Boolean)

        If bVisible Then

            Dim DateTimeOvlObj As McActiveDataOvlObject = GetFrameTimeObj()

            If Not DateTimeOvlObj Is Nothing Then
                DateTimeOvlObj.Visible = True

                ApplyCaptureTextStyleSettings(DateTimeOvlObj, DateTimeOvlObj.DirtyFlags)
            End If

        Else

            Dim DateTimeOvlObj As McActiveDataOvlObject = GetFrameTimeObj(False)

            If Not DateTimeOvlObj Is Nothing Then
                DateTimeOvlObj.Visible = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only "Capture"/"ActiveOverlay" keys are handled. While the stamp is hidden, any other key
    ''' marks all flags dirty so the full style is reapplied when it is shown; while it is visible,
    ''' the position key redoes only placement and every other key redoes appearance.
    ''' </summary>
    Private Sub HandleCaptureDisplaySettingChanged(ByVal sModule As System.String, ByVal Section As System.String, ByVal Key As System.String, ByVal Value As Object)
        Dim DateTimeOvlObj As McActiveDataOvlObject

        If sModule = "Capture" AndAlso Section = "ActiveOverlay" Then

            If Key = "DateTimeStamp_Visible" Then
                Me.DisplayDateTime(CBool(Value))
            Else

                Dim bVisible As Boolean = CBool(m_Application.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_Visible", False))

                DateTimeOvlObj = Me.GetFrameTimeObj(False)

                If Not DateTimeOvlObj Is Nothing Then

                    If Not bVisible Then
                        DateTimeOvlObj.SetDitry(McActiveDataOvlObject.eDirtyFlags.All)
                        Exit Sub
                    End If

                    ' Apply appropriate settings to existing data time-stamp object.
                    Select Case Key
                        Case "DateTimeStamp_DateTimeTextPosition"
                            Me.ApplyCaptureTextStyleSettings(DateTimeOvlObj, McActiveDataOvlObject.eDirtyFlags.Position)
                        Case Else
                            ' This one applies all except for position
                            Me.ApplyCaptureTextStyleSettings(DateTimeOvlObj, McActiveDataOvlObject.eDirtyFlags.Appearance)
                    End Select

                End If

            End If

        End If


    End Sub


End Class
