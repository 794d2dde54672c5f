' Stand-in for the host's McImage: a bitmap's pixels, its properties and its calibrations.
Imports System.Drawing
Imports System.Drawing.Imaging

Namespace QuavoFen.IQL.Engine
    Public Class McImage
        Private _spatial As QuavoFen.IQL.Calibrations.McSpatialCalib

        Public Sub New(ByVal bitmap As Bitmap)
            Me.Bitmap = bitmap
        End Sub

        Public Property Bitmap As Bitmap
        Public Property Name As String = ""
        Public Property IntensityCalibration As Object
        Public ReadOnly Property Properties As New McImageProperties()

        ''' <summary>1 for a grey image (8-bit indexed or 16-bit grey pixels), else 3 colour channels.</summary>
        Public ReadOnly Property NumberOfChannels As Integer
            Get
                Select Case Bitmap.PixelFormat
                    Case PixelFormat.Format8bppIndexed, PixelFormat.Format16bppGrayScale
                        Return 1
                    Case Else
                        Return 3
                End Select
            End Get
        End Property

        ''' <summary>The image's spatial calibration; a change is announced through McImages.PropertyChanged (9000).</summary>
        Public Property SpatialCalibration As QuavoFen.IQL.Calibrations.McSpatialCalib
            Get
                Return _spatial
            End Get
            Set(ByVal value As QuavoFen.IQL.Calibrations.McSpatialCalib)
                _spatial = value
                McEngine.Instance.Images.OnPropertyChanged(Me, McImages.PropertySpatialCalibration)
            End Set
        End Property
    End Class
End Namespace
