' Stand-in for System.Deployment.Application (ClickOnce). ClickOnce can't be had here and Mono's
' System.Deployment.dll is an empty facade; this is a plain working replacement written from eDock's
' calls, behaving as for a program that was not installed by ClickOnce.
Namespace System.Deployment.Application

    Public Class ApplicationDeployment

        Private Sub New()
        End Sub

        ''' <summary>False: nothing on this machine is a ClickOnce network deployment.</summary>
        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Like ClickOnce for a program it did not install: throws InvalidDeploymentException.</summary>
        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                If Not IsNetworkDeployed Then Throw New InvalidDeploymentException("Application identity is not set.")
                Return New ApplicationDeployment()
            End Get
        End Property

        Public ReadOnly Property CurrentVersion As Version
            Get
                Return Reflection.Assembly.GetEntryAssembly().GetName().Version
            End Get
        End Property

        Public Function CheckForDetailedUpdate() As UpdateCheckInfo
            Throw New InvalidOperationException("The application is not a ClickOnce deployment.")
        End Function

        Public Function Update() As Boolean
            Throw New InvalidOperationException("The application is not a ClickOnce deployment.")
        End Function

    End Class

    Public Class UpdateCheckInfo
        Public ReadOnly Property UpdateAvailable As Boolean
        Public ReadOnly Property IsUpdateRequired As Boolean
        Public ReadOnly Property MinimumRequiredVersion As Version
    End Class

    Public Class DeploymentDownloadException
        Inherits SystemException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class InvalidDeploymentException
        Inherits SystemException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
