' Stand-in for Nevron's licence manager: keeps the licence set; it grants nothing.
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
