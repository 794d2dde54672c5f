' Shows exposure progress: a 50 ms timer advances an elapsed counter toward ExposureTime, shown as
' a clock string and on a progress bar. Set ExposureTime before the form loads, because OnLoad
' sizes the bar from it.
Imports System.Windows.Forms
Public Class frmExposureStatus

#Region " Member Variables "
    Private m_bCancelDone As Boolean = False
    Private m_dExpTime As Double = 100
    Private m_dElapsedTime As Double = 0
    Private WithEvents m_ExpTimer As Timer
    Private Const TimerInterval As Integer = 50
#End Region

#Region " Overrides "
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Stopping the timer first keeps further Tick events from reaching the closing form.
        m_ExpTimer.Stop()
        m_ExpTimer = Nothing

        MyBase.OnClosed(e)
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        m_bCancelDone = False
        m_dElapsedTime = 0
        m_ExpTimer = New Timer
        m_ExpTimer.Interval = TimerInterval
        m_ExpTimer.Start()

        pbarExposureTime.Minimum = 0
        ' ExposureTime is read only here, so changing it after load does not resize the bar.
        pbarExposureTime.Maximum = CInt(m_dExpTime)
        MyBase.OnLoad(e)
    End Sub
#End Region

#Region " Event Handlers "
    Private Sub m_ExpTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ExpTimer.Tick
        Try
            If (m_dElapsedTime >= m_dExpTime) Then
                m_dElapsedTime = m_dExpTime
            Else
                ' Elapsed time grows by the interval per tick, clamped so the bar never passes
                ' Maximum; with 120 the values are 50, 100, 120.
                m_dElapsedTime = Math.Min(m_dElapsedTime + TimerInterval, m_dExpTime)
            End If

            ' convert time value to DateTime
            Dim dt As DateTime = DateTime.FromOADate(m_dElapsedTime / (24 * 60 * 60 * 1000))

            ' Milliseconds divided by 86,400,000 give a day fraction, so 1500 displays as
            ' 00:00:01.500.
            lblTime.Text = dt.ToString("HH:mm:ss.fff")
            lblTime.Refresh()
            pbarExposureTime.Value = CInt(m_dElapsedTime)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub m_btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_bCancelDone = True
    End Sub
#End Region

#Region " Public Properties "
    Public Property ExposureTime() As Double
        Get
            Return m_dExpTime
        End Get
        Set(ByVal value As Double)
            m_dExpTime = value
        End Set
    End Property
#End Region

End Class
