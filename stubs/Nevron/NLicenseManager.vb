' Stand-in for Nevron.NLicenseManager: holds the chart library licence that is set.
Namespace Nevron
    Public Class NLicenseManager
        Public Shared ReadOnly Property Instance As New NLicenseManager()
        Public Property LockLicense As Boolean
        Public Property License As NLicense

        Public Sub SetLicense(ByVal license As NLicense)
            Me.License = license
        End Sub
    End Class
End Namespace
