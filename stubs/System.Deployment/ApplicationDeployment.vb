' Stand-in for ClickOnce's System.Deployment: whether the program was started as a ClickOnce
' network deployment, read from the ClickOnce_IsNetworkDeployed variable that the ClickOnce
' launcher sets for a .NET program.
Public NotInheritable Class ApplicationDeployment

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property IsNetworkDeployed As Boolean
        Get
            Return String.Equals(Environment.GetEnvironmentVariable("ClickOnce_IsNetworkDeployed"), "true",
                                 StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

End Class
