' Stands in for System.Deployment.Application (ClickOnce) of the .NET Framework, whose assembly has no
' types under Mono. This program is never network-deployed: IsNetworkDeployed is False, and
' CurrentDeployment throws InvalidDeploymentException as it does on .NET for such a program.
Namespace Global.System.Deployment.Application

    Public NotInheritable Class ApplicationDeployment

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property IsNetworkDeployed() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Shared ReadOnly Property CurrentDeployment() As ApplicationDeployment
            Get
                Throw New InvalidDeploymentException("Application identity is not set.")
            End Get
        End Property

        Public ReadOnly Property CurrentVersion() As Version
            Get
                Return Reflection.Assembly.GetEntryAssembly().GetName().Version
            End Get
        End Property

    End Class

    Public Class InvalidDeploymentException
        Inherits SystemException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

End Namespace
