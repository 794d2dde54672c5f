' Holds one overlay graphic object with its name and type, along with bit flags that record which
' aspects still need updating. Flags start as All and are combined with SetDitry and cleared with
' ResetDitry. Visible applies directly to an attached graphic object's style; with none attached,
' it only records the Visible flag. Text reads and writes through only for text-type objects with
' an attached graphic object.
Imports QuavoFen.IQL.Display.Overlays
Imports System.ComponentModel
Public Class McActiveDataOvlObject
    Public GraphObj As McGraphObj = Nothing
    Public Name As String = ""
    Public Type As McActiveDataOverlay.ActiveGraphObjType = McActiveDataOverlay.ActiveGraphObjType.Text
    Private m_Visible As Boolean = True
    Private m_Dirty As eDirtyFlags = eDirtyFlags.All
    ''' <summary>
    ''' Values are single bits that combine with Or; All (255) includes every defined bit.
    ''' </summary>
    Public Enum eDirtyFlags
        [None] = 0
        [Visible] = 1
        [Position] = 2
        [Appearance] = 4
        [All] = 255
    End Enum
    ''' <summary>
    ''' Allow to control the set of objects to be updated
    ''' </summary>
    Public Sub SetDitry(ByVal flags As eDirtyFlags)
        m_Dirty = m_Dirty Or flags
    End Sub
    Public Sub ResetDitry(ByVal flags As eDirtyFlags)
        m_Dirty = m_Dirty And (Not flags)
    End Sub

    ''' <summary>
    ''' Indicates that the set of objects or some of its objects has been modified
    ''' </summary>
    Public Function IsDirty(Optional ByVal flags As eDirtyFlags = eDirtyFlags.All) As Boolean
        ' Example: flags Visible Or Position (3) tested against Appearance (4) give 3 And 4 = 0,
        ' so False; the default All returns True for any set flag.
        Return (m_Dirty And flags) <> 0
    End Function

    ''' <summary>
    ''' Indicates that the set of objects or some of its objects has been modified
    ''' </summary>
    Public ReadOnly Property DirtyFlags() As eDirtyFlags
        Get
            Return m_Dirty
        End Get
    End Property

    Public Property Visible() As Boolean
        Get
            Return m_Visible
        End Get

        Set(ByVal value As Boolean)
            ' A pending Visible flag forces the value to be applied again even when it is
            ' unchanged; this setter does not clear the flag.
            If m_Visible <> value Or IsDirty(eDirtyFlags.Visible) Then
                m_Visible = value
                If GraphObj IsNot Nothing Then
                    GraphObj.Style(mcGraphObjStyle.mcGraphObjStyleVisible) = CType(IIf(m_Visible, mcGraphObjStyle.mcGraphObjStyleVisible, 0), mcGraphObjStyle)
                Else
                    SetDitry(eDirtyFlags.Visible)
                End If
            End If
        End Set
    End Property

    Public Property Text() As String
        Get
            ' Returns an empty string when no graphic object is attached or the type is not Text.
            If GraphObj IsNot Nothing AndAlso (Type = McActiveDataOverlay.ActiveGraphObjType.Text) Then
                Dim graphObjText As McGraphObjText = CType(GraphObj, McGraphObjText)
                Return graphObjText.Text
            End If
            Return ""
        End Get

        Set(ByVal value As String)
            If GraphObj IsNot Nothing AndAlso (Type = McActiveDataOverlay.ActiveGraphObjType.Text) Then
                Dim graphObjText As McGraphObjText = CType(GraphObj, McGraphObjText)
                graphObjText.Text = value
            End If
        End Set

    End Property

End Class
