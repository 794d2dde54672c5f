Imports QuavoFen.IQL.Application

Partial Class McImageView

	''' <summary>
	''' Tells the host the view's zoom mode, magnification (percent) and image size, except while
	''' the view is being created. The counter marks the change as this view's own, so
	''' OnViewSettingsChanged does not handle it again.
	''' </summary>
	Private Sub RaiseViewSettingsChanged()
		If _creating Then Return
		Dim vsc As New ViewSettingsChangedEventArgs
		vsc.AutoZoomMode = CInt(AxMcView.AutoZoomMode)
		vsc.MagnificationValue = CInt(Math.Round(AxMcView.Magnification * 100))
		If TypeOf _document?.Data Is QuavoFen.IQL.Engine.McImage Then
			Dim img As QuavoFen.IQL.Engine.McImage = CType(_document.Data, QuavoFen.IQL.Engine.McImage)
			vsc.DocumentSize = New Size(img.Width, img.Height)
		End If
		_raisingViewSettingsChanged += 1S
		Try
			RaiseEvent ViewSettingsChanged(Me, vsc)
		Finally
			_raisingViewSettingsChanged -= 1S
		End Try
	End Sub

End Class
