' Stand-in for ClickOnce's ApplicationDeployment, which Mono's System.Deployment lacks. It is
' compiled into the program. The program is never deployed by ClickOnce here, so
' CurrentDeployment throws as it does for a program that was not, and frmMain keeps its title.
Namespace Global.System.Deployment.Application

    Public Class ApplicationDeployment

        Public ReadOnly Property CurrentVersion As Version

        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidOperationException("Application identity is not set.")
            End Get
        End Property

    End Class

End Namespace
