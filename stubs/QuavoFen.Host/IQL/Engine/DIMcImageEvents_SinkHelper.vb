' Stand-in for the interop sink of an image's events (BeforeSave, Save): a connection of a
' COM client to the image's event source. The stand-in's images have no COM connections, so no
' such sink is ever found on them.
Namespace QuavoFen.IQL.Engine
    Public NotInheritable Class DIMcImageEvents_SinkHelper
        Public m_BeforeSaveDelegate As [Delegate]
        Public m_SaveDelegate As [Delegate]
        Public m_AfterSaveDelegate As [Delegate]

        Public Sub AfterSave(ByVal image As McImage, ByVal stream As Object)
            If m_AfterSaveDelegate IsNot Nothing Then m_AfterSaveDelegate.DynamicInvoke(image, stream)
        End Sub

        Public Sub BeforeSave(ByVal image As McImage, ByVal fileName As Object, ByVal saveAs As Boolean, ByRef cancel As Boolean)
            If m_BeforeSaveDelegate IsNot Nothing Then m_BeforeSaveDelegate.DynamicInvoke(image, fileName, saveAs, cancel)
        End Sub

        Public Sub Save(ByVal image As McImage, ByVal stream As Object)
            If m_SaveDelegate IsNot Nothing Then m_SaveDelegate.DynamicInvoke(image, stream)
        End Sub
    End Class
End Namespace
