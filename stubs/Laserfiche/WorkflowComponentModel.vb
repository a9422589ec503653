' Stand-in for the Windows Workflow Foundation (WF3) types of System.Workflow.ComponentModel that
' the activity uses; Mono's System.Workflow.ComponentModel.dll holds no types. The workflow server
' is not here: its host runs an activity through ExecuteActivity of an execution context that
' carries the services the activity asks for, such as the repository session.
Namespace System.Workflow.ComponentModel

    Public Enum ActivityExecutionStatus
        Closed
    End Enum

    Public Class Activity

        Protected Friend Overridable Function Execute(ByVal executionContext As ActivityExecutionContext) As ActivityExecutionStatus
            Return ActivityExecutionStatus.Closed
        End Function

    End Class

    Public NotInheritable Class ActivityExecutionContext
        Implements IServiceProvider

        Private ReadOnly _services As Object()

        Public Sub New(ByVal ParamArray services As Object())
            _services = services
        End Sub

        ''' <summary>
        ''' The first service given to the context that is of the asked type, or Nothing.
        ''' </summary>
        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            Return _services.FirstOrDefault(Function(service) serviceType.IsInstanceOfType(service))
        End Function

        Public Function ExecuteActivity(ByVal activity As Activity) As ActivityExecutionStatus
            Return activity.Execute(Me)
        End Function

    End Class

End Namespace
