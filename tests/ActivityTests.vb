Imports System.Workflow.ComponentModel
Imports Laserfiche.RepositoryAccess

''' <summary>
''' Each test publishes a proxy onto a new activity and runs it against the in-memory repository
''' stub. The licensing stub's Status is always Invalid, so a run is expected to stop at the
''' refusal.
''' </summary>
Public Class ActivityTests

    ''' <summary>
    ''' Expected as ReturnMessage and, with the "Error: " prefix that TrackError adds, as the only
    ''' tracked message.
    ''' </summary>
    Private Const Refusal As String = "This activity is not licensed or the evaluation period is over."

    ''' <summary>
    ''' Publishes a proxy bound to the entry onto a new activity, as the workflow server does.
    ''' </summary>
    Private Shared Function Publish(ByVal entryId As Integer) As DeleteElectronicFilesActivity
        Dim proxy As New DeleteElectronicFilesActivityProxy() With {
            .Options = ObjectSerializer.Serialize(New DeleteOptions()),
            .EntryInformation = New EntryInformation82 With {.Id = entryId}}
        Dim activity As New DeleteElectronicFilesActivity()
        proxy.Publish(New ActivityPublisher(activity))
        ' ActivityPublisher sets activity properties by name through reflection, so equal Options
        ' shows the proxy published under a matching property name.
        Assert.Equal(proxy.Options, activity.Options)
        Return activity
    End Function

    <Fact>
    Public Sub RunEndsAtTheLicenceRefusalAndKeepsTheElectronicFile()
        Dim repository As New Repository()
        Dim id As Integer = repository.AddDocument("pdf", 2048)
        Dim activity As DeleteElectronicFilesActivity = Publish(id)
        Dim session As New Session(repository)

        Assert.Equal(ActivityExecutionStatus.Closed, New ActivityExecutionContext(session).ExecuteActivity(activity))
        Assert.False(activity.Success)
        Assert.Equal(Refusal, activity.ReturnMessage)
        Assert.Equal({"Error: " & Refusal}, activity.TrackedMessages)
        ' The Session stub throws InvalidOperationException only after Close, so this shows the
        ' run closed the session it was given.
        Assert.Throws(Of InvalidOperationException)(Function() Entry.GetEntryInfo(id, session))
        ' DeleteEdoc is the only code that clears the electronic flag, so a fresh session seeing
        ' it set means nothing was deleted.
        Assert.True(CType(Entry.GetEntryInfo(id, New Session(repository)), DocumentInfo).IsElectronicDocument)
    End Sub

    <Fact>
    Public Sub AnEntryTheRepositoryDoesNotHoldEscapesExecute()
        Dim activity As DeleteElectronicFilesActivity = Publish(99)
        Dim context As New ActivityExecutionContext(New Session(New Repository()))

        ' With entry 99 absent, GetEntryInfo throws ArgumentException, and the test expects it to
        ' escape ExecuteActivity untracked, with no result set.
        Assert.Throws(Of ArgumentException)(Function() context.ExecuteActivity(activity))
        Assert.False(activity.Success)
        Assert.Equal("", activity.ReturnMessage)
    End Sub

    <Fact>
    Public Sub ResolveHandlerLoadsOnlyTheEmbeddedLicensingLibrary()
        ' A name that carries a version still resolves, and any other name gets Nothing, so the
        ' runtime goes on with its own search.
        Dim resolved As Reflection.Assembly = DeleteElectronicFilesActivity.CurrentDomain_AssemblyResolve(Nothing, New ResolveEventArgs("LogicNP.CryptoLicensing, Version=1.0.0.0"))
        Assert.Equal("LogicNP.CryptoLicensing", resolved.GetName().Name)
        Assert.Null(DeleteElectronicFilesActivity.CurrentDomain_AssemblyResolve(Nothing, New ResolveEventArgs("System.Other")))
    End Sub

End Class
