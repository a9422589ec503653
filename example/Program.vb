' The example program does the hosts' part: "design FILE" stands in for the workflow designer's
' property pane, "run FILE PATH..." for the workflow server running the activity on documents.
Imports System.Workflow.ComponentModel
Imports DeleteElectronicFiles.DeleteElectronicFiles
Imports DeleteElectronicFiles.DeleteElectronicFiles.DeleteElectronicFiles
Imports Laserfiche.Custom.Activities.Design
Imports Laserfiche.RepositoryAccess
Imports Laserfiche.UI.EditPanel
Imports Laserfiche.Workflow.Activity.Base
Imports Laserfiche.Workflow.ComponentModel

Module Program

    Function Main(ByVal args As String()) As Integer
        If args.Length = 2 AndAlso args(0) = "design" Then
            Design(args(1))
        ElseIf args.Length >= 3 AndAlso args(0) = "run" Then
            Run(args(1), args.Skip(2))
        Else
            Console.Error.WriteLine("usage: Example.exe design FILE | run FILE PATH...")
            Return 2
        End If
        Return 0
    End Function

    Private Function ReadProxy(ByVal file As String) As DeleteElectronicFilesActivityProxy
        Dim proxy As New DeleteElectronicFilesActivityProxy()
        If IO.File.Exists(file) Then
            Using reader As XmlReader = XmlReader.Create(file)
                proxy.ReadXml(reader)
            End Using
        End If
        Return proxy
    End Function

    Private Sub PrintValidationErrors(ByVal proxy As DeleteElectronicFilesActivityProxy)
        Dim errors As New ValidationErrorCollection()
        Try
            proxy.Validate(errors)
        Catch ex As Exception
            ' A value the proxy cannot read fails its validation; the designer reports it as an error.
            errors.AddError(ex.Message)
        End Try
        For Each message As String In errors
            Console.WriteLine("Validation error: " & message)
        Next
    End Sub

    ''' <summary>
    ''' The property pane: the editor of each property that names one, in SortIndex order, bound to
    ''' its property. Closing the window saves the proxy to the file.
    ''' </summary>
    Private Sub Design(ByVal file As String)
        Dim proxy As DeleteElectronicFilesActivityProxy = ReadProxy(file)
        Dim pane As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
        Dim edited = From p In proxy.GetType().GetProperties()
                     Where p.GetCustomAttribute(Of CustomEditControlAttribute)() IsNot Nothing
                     Order By p.GetCustomAttribute(Of SortIndexAttribute)().Index
        For Each p As PropertyInfo In edited
            Dim editor = CType(Activator.CreateInstance(p.GetCustomAttribute(Of CustomEditControlAttribute)().ControlType), EditPanelControlBase)
            pane.Controls.Add(New Label With {.Text = p.GetCustomAttribute(Of DisplayNameAttribute)().DisplayName, .AutoSize = True})
            pane.Controls.Add(editor)
            editor.Bind(proxy, p.Name)
            editor.Load()
        Next
        Dim window As New Form With {.Text = "Delete Electronic Files", .ClientSize = New Size(290, 520)}
        window.Controls.Add(pane)
        Application.Run(window)

        Using writer As XmlWriter = XmlWriter.Create(file, New XmlWriterSettings With {.Indent = True})
            proxy.WriteXml(writer)
        End Using
        PrintValidationErrors(proxy)
    End Sub

    ''' <summary>
    ''' Runs the activity once for each file, on a document of an in-memory repository whose
    ''' electronic file is that file.
    ''' </summary>
    Private Sub Run(ByVal file As String, ByVal paths As IEnumerable(Of String))
        Dim proxy As DeleteElectronicFilesActivityProxy = ReadProxy(file)
        PrintValidationErrors(proxy)
        Dim repository As New Repository()
        For Each path As String In paths
            Dim info As New FileInfo(path)
            Dim id As Integer = repository.AddDocument(info.Extension.TrimStart("."c), info.Length)
            proxy.EntryInformation = New EntryInformation82 With {.Id = id}
            Dim activity As New DeleteElectronicFilesActivity()
            proxy.Publish(New ActivityPublisher(activity))
            Call New ActivityExecutionContext(New Session(repository)).ExecuteActivity(activity)

            Console.WriteLine(path & ":")
            Console.WriteLine("  Success: " & activity.Success.ToString())
            Console.WriteLine("  Return Message: " & activity.ReturnMessage)
            For Each message As String In activity.TrackedMessages
                Console.WriteLine("  Tracked: " & message)
            Next
            Dim session As New Session(repository)
            Dim kept As Boolean = CType(Entry.GetEntryInfo(id, session), DocumentInfo).IsElectronicDocument
            Console.WriteLine("  Electronic file kept: " & kept.ToString())
            session.Close()
        Next
    End Sub

End Module
