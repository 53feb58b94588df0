' Stand-in for ClickOnce's System.Deployment.Application.ApplicationDeployment, which Mono's
' System.Deployment lacks. The program is never a ClickOnce deployment here.
Namespace System.Deployment.Application
    Public Class ApplicationDeployment
        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property
    End Class
End Namespace
