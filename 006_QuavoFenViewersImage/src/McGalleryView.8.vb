' Keeps a scrolled grid of frame controls in sync with the frame list m_alFrames, and merges this
' view's ribbon bars into the application ribbon. UpdateFrames creates controls only for the rows
' that intersect the panel pFrames. It repositions controls whose frames are still visible and
' retires the rest, with AddFrameHandler and RemoveFrameHandler wiring each control's mouse
' events. The ribbon methods run in Add/Remove pairs, using m_sLastTab and the ribbon's
' MonitorTabChange flag to restore the tab that was selected before the merge.
Option Explicit On
Option Strict On

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Operators

Imports DevComponents.DotNetBar
Imports System.ComponentModel


Partial Public Class McGalleryView
    Inherits McDocumentViewTemplate

    Implements IMcDocumentView
    Implements IMcDocumentViewContextBar
    Implements ISupportInitialize
    Implements IMcFramesHost

#Region "Member Variables"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Only visible rows get controls, so cost follows the panel size rather than the frame count.
    ''' Call it again whenever scroll position, panel size, frame size or the frame list changes.
    ''' </summary>
    Private Sub UpdateFrames()
        ' A hidden scroll bar counts as offset 0. IIf returns Object, so its result is converted
        ' back to Integer.
        Dim nX As Integer = CType(IIf(hScrollBar.Visible, hScrollBar.Value, 0), Integer)
        Dim nY As Integer = CType(IIf(vScrollBar.Visible, vScrollBar.Value, 0), Integer)

        Dim mcFrame As McFrame
        Dim nMinRow As Integer
        Dim nMaxRow As Integer
        Dim nColumns As Integer
        Dim nIndex As Integer

        ' get new frame set and positions
        Dim dictFrames As New Dictionary(Of Integer, Point)
        Dim alOldControls As New ArrayList
        If m_alFrames.Count > 0 Then
            ' get new columns
            nColumns = Math.Max(pFrames.Width \ m_sFrameSize.Width, 1)
            ' get new rows
            nMinRow = nY \ m_sFrameSize.Height
            ' The max row includes a partly visible bottom row. With frame height 100, nY 250 and
            ' panel height 300, rows 2 through 5 are built.
            nMaxRow = (nY + pFrames.Height) \ m_sFrameSize.Height
            ' construct positions
            For nRow As Integer = nMinRow To nMaxRow
                For nColumn As Integer = 0 To nColumns - 1
                    ' Frames are laid out row by row. With 4 columns, row 2 column 1 is index 9.
                    nIndex = nRow * nColumns + nColumn
                    ' The last row may be short, and indexes past the list end are skipped.
                    If nIndex < m_alFrames.Count Then
                        mcFrame = CType(m_alFrames(nIndex), McFrame)
                        ' Locations are relative to the panel, so the scroll offsets are
                        ' subtracted. A control can start above or left of the panel's top edge.
                        dictFrames.Add(nIndex, New Point(m_sFrameSize.Width * nColumn - nX, m_sFrameSize.Height * nRow - nY))
                    End If
                Next
            Next
        End If

        ' Suspending layout keeps the many size and location changes below from each triggering a
        ' layout pass.
        pFrames.SuspendLayout()

        ' compile list of old controls and update existing controls
        For Each ctrl As Control In pFrames.Controls
            If TypeOf ctrl Is McGalleryViewFrame Then
                With CType(ctrl, McGalleryViewFrame)
                    mcFrame = .Frame
                    ' IndexOf gives -1 for a frame no longer in the list. -1 is never a key, so
                    ' that control is retired.
                    nIndex = CType(m_alFrames.IndexOf(mcFrame), Integer)

                    ' existing frame
                    If dictFrames.ContainsKey(nIndex) Then
                        ' Size is set again because m_sFrameSize may have changed since the
                        ' control was made.
                        .Size = m_sFrameSize
                        .Location = dictFrames(nIndex)

                        ' remove from this pass
                        dictFrames.Remove(nIndex)
                    Else ' old frame which needs to be removed
                        ' Controls are collected here because removing them while enumerating
                        ' pFrames.Controls would change the collection mid-loop.
                        alOldControls.Add(ctrl)
                    End If
                End With
            End If
        Next

        ' add new controls
        For Each nIndex In dictFrames.Keys
            ' Keys left in the dictionary are visible indexes that had no existing control.
            mcFrame = CType(m_alFrames(nIndex), McFrame)

            ' add new frame
            Dim GalleryFrame As New McGalleryViewFrame(Me, mcFrame, CInt(m_ViewSettings.MagnificationValue))
            GalleryFrame.Size = m_sFrameSize
            GalleryFrame.Location = dictFrames(nIndex)
            pFrames.Controls.Add(GalleryFrame)
            ' Each control created here gets handlers. The matching RemoveFrameHandler call
            ' happens when it is retired.
            AddFrameHandler(GalleryFrame)
        Next

        ' remove old controls
        For Each ctrl As McGalleryViewFrame In alOldControls
            ' Old controls leave the panel while layout is still suspended, so the new arrangement
            ' appears in one step.
            pFrames.Controls.Remove(ctrl)
        Next

        pFrames.ResumeLayout()
        ' Refresh repaints the panel right away instead of waiting for the next paint message.
        pFrames.Refresh()

        ' dispose old controls
        For Each ctrl As McGalleryViewFrame In alOldControls
            ' Handlers are detached only after removal from the panel, then Clear is called on
            ' each retired control.
            RemoveFrameHandler(ctrl)
            ctrl.Clear()
        Next
    End Sub

    ''' <summary>
    ''' Calling this twice for one control subscribes twice, so it must stay paired one-to-one with
    ''' RemoveFrameHandler.
    ''' </summary>
    Private Sub AddFrameHandler(ByVal mcGalleryViewFrame As McGalleryViewFrame)
        AddHandler mcGalleryViewFrame.MouseDownEvent, AddressOf GalleryFrame_MouseDownEvent
        AddHandler mcGalleryViewFrame.MouseUpEvent, AddressOf GalleryFrame_MouseUpEvent
    End Sub

    Private Sub RemoveFrameHandler(ByVal mcGalleryViewFrame As McGalleryViewFrame)
        RemoveHandler mcGalleryViewFrame.MouseDownEvent, AddressOf GalleryFrame_MouseDownEvent
        RemoveHandler mcGalleryViewFrame.MouseUpEvent, AddressOf GalleryFrame_MouseUpEvent
    End Sub

#Region "RibbonBar modifications"

    ''' <summary>
    ''' The Nothing check makes repeated calls do nothing while the tab is merged. With an "Image"
    ''' tab group, the bars become a contextual tab on m_rControl; otherwise they merge into the
    ''' application ribbon's "View" tab, together with the edit bars.
    ''' </summary>
    Private Sub AddViewRibbonTab()
        If rbmcView.RibbonTabItem Is Nothing Then
            rbExtract.Tag = "GalleryView.Extract"
            rbOptions.Tag = "GalleryView.Options"
            rbStyle.Tag = "GalleryView.Style"
            rbEdit.Tag = "GalleryView.Edit"

            m_mcApplication.ColorScheme.UpdateColorScheme(rbmcView)

            If m_mcApplication.Ribbon.TabGroups("Image") IsNot Nothing Then

                ' The current tab name is saved so RemoveViewRibbonTab can select it again.
                m_sLastTab = m_rControl.SelectedRibbonTabItem.Name

                ' merge bars into the target ribbon at the specified location
                rbmcView.MergeRibbonGroupName = "Image"
                rbmcView.MergeRibbonBars(m_rControl)

                ' add to application
                rbmcView.RibbonTabItem.Name = "GalleryView"
                rbmcView.RibbonTabItem.ImageFixedSize = New Size(16, 16)
                rbmcView.RibbonTabItem.Image = My.Resources.Tiles_Numbers_32
                rbmcView.RibbonTabItem.ButtonStyle = eButtonStyle.ImageAndText

                ' Set keytips for gallery view ribbontabitem
                rbmcView.RibbonTabItem.KeyTips = My.Resources.sKeyTipsGalleryView

                ' The new tab is checked only when contextual tabs activate automatically.
                ' Otherwise a layout recalc makes it show without taking focus.
                If m_mcApplication.Ribbon.ActivateContextualTab Then
                    rbmcView.RibbonTabItem.Checked = True
                Else
                    m_mcApplication.Ribbon.RecalcLayout()
                End If

                ' Tab change monitoring is turned on only after the merge, and RemoveViewRibbonTab
                ' turns it off before unmerging.
                m_mcApplication.Ribbon.MonitorTabChange = True
            Else
                ' merge bars into the target ribbon at the specified location
                m_mcApplication.Ribbon.MergeRibbonBars(rbmcView, "View")

                ' In the "View" path the edit bars are merged at the same time, without being
                ' activated.
                AddEditRibbonTab(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors AddViewRibbonTab. On the tab-group path it reselects m_sLastTab if that tab still
    ''' exists, else the first visible tab.
    ''' </summary>
    Private Sub RemoveViewRibbonTab()
        If rbmcView.RibbonTabItem IsNot Nothing Then
            If m_mcApplication.Ribbon.TabGroups("Image") IsNot Nothing Then
                m_mcApplication.Ribbon.MonitorTabChange = False

                rbmcView.RemoveMergedRibbonBars(m_rControl)
                If m_rControl.Items.Contains(m_sLastTab) Then
                    CType(m_rControl.Items(m_sLastTab), RibbonTabItem).Checked = True
                Else
                    m_rControl.SelectFirstVisibleRibbonTab()
                End If

                m_mcApplication.Ribbon.RecalcLayout()
            Else
                ' remove bars from the target ribbon at the specified location
                rbmcView.RemoveMergedRibbonBars(m_mcApplication.Ribbon)

                ' Matches AddViewRibbonTab, which merged the edit bars on this path.
                RemoveEditRibbonTab()
            End If
        End If
    End Sub

    ''' <summary>
    ''' activateTab forces the new edit tab to be selected even when contextual tabs do not activate
    ''' automatically.
    ''' </summary>
    Private Sub AddEditRibbonTab(ByVal activateTab As Boolean)
        If rbmcEdit.RibbonTabItem Is Nothing Then
            m_mcApplication.ColorScheme.UpdateColorScheme(rbmcEdit)

            If m_mcApplication.Ribbon.TabGroups("Image") IsNot Nothing Then
                ' merge bars into the target ribbon at the specified location
                rbmcEdit.MergeRibbonGroupName = "Image"
                rbmcEdit.MergeRibbonBars(m_rControl)

                ' add to application
                rbmcEdit.RibbonTabItem.Name = "GalleryViewEdit"
                rbmcEdit.RibbonTabItem.ImageFixedSize = New Size(16, 16)
                rbmcEdit.RibbonTabItem.Image = My.Resources.hand_32
                rbmcEdit.RibbonTabItem.ButtonStyle = eButtonStyle.ImageAndText

                ' Set keytips for gallery view edit ribbontabitem
                rbmcEdit.RibbonTabItem.KeyTips = My.Resources.sKeyTipsGalleryViewEdit

                If activateTab Or m_mcApplication.Ribbon.ActivateContextualTab Then
                    rbmcEdit.RibbonTabItem.Checked = True
                Else
                    m_mcApplication.Ribbon.RecalcLayout()
                End If

                m_mcApplication.Ribbon.MonitorTabChange = True
            Else
                ' merge bars into the target ribbon at the specified location
                m_mcApplication.Ribbon.MergeRibbonBars(rbmcEdit, "View")
            End If
        End If
    End Sub

    ''' <summary>
    ''' After unmerging, selection falls back in order: the view tab if still merged, then
    ''' m_sLastTab, then the first visible tab.
    ''' </summary>
    Private Sub RemoveEditRibbonTab()
        If rbmcEdit.RibbonTabItem IsNot Nothing Then
            If m_mcApplication.Ribbon.TabGroups("Image") IsNot Nothing Then
                m_mcApplication.Ribbon.MonitorTabChange = False

                rbmcEdit.RemoveMergedRibbonBars(m_rControl)
                If rbmcView.RibbonTabItem IsNot Nothing Then
                    rbmcView.RibbonTabItem.Checked = True
                ElseIf m_rControl.Items.Contains(m_sLastTab) Then
                    CType(m_rControl.Items(m_sLastTab), RibbonTabItem).Checked = True
                Else
                    m_rControl.SelectFirstVisibleRibbonTab()
                End If


                m_mcApplication.Ribbon.RecalcLayout()
            Else
                ' remove bars from the target ribbon at the specified location
                m_mcApplication.Ribbon.RemoveMergedRibbonBars(rbmcEdit)
            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Detaches handlers and calls Clear on each frame control, but leaves the controls in
    ''' pFrames.Controls.
    ''' </summary>
    Private Sub RemoveFrames()
        For Each ctrl As Control In pFrames.Controls
            If TypeOf ctrl Is McGalleryViewFrame Then
                ' frame which needs to be removed
                RemoveFrameHandler(CType(ctrl, McGalleryViewFrame))
                CType(ctrl, McGalleryViewFrame).Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True only for a frame not already shown. With an image set, this means a frame that
    ''' is not a set member; with a single image, a frame whose ParentImage is a different image.
    ''' </summary>
    Private Function CanAdd(ByVal frame As McFrame) As Boolean
        If frame Is Nothing Then
            Return False

        ElseIf m_mcImageSet IsNot Nothing Then
            Return (Not m_mcImageSet.IsFrameASetMember(frame))

        ElseIf m_mcImage IsNot Nothing Then
            Return (Not frame.ParentImage Is m_mcImage)

        End If

        ' Reached when neither an image set nor an image is loaded, so nothing can be added.
        Return False
    End Function

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property DocumentViewFlags() As mcDocumentViewFlags
        Get
            ' Reports the no-zoom flag for this view.
            Return mcDocumentViewFlags.mcdvfNoZoom
        End Get
    End Property

#End Region

#Region "Events"

    ''' <summary>
    ''' These handlers receive only the sender, so listeners must query the view for the new state.
    ''' </summary>
    Public Delegate Sub ActiveFrameChangedEventHandler(ByVal sender As Object)
    Public Delegate Sub OptionsChangedEventHandler(ByVal sender As Object)
    Public Delegate Sub SelectedFramesChangedEventHandler(ByVal sender As Object)

#End Region

End Class
