' Stand-in for the workflow SDK that custom activities are built on, which cannot be had here: the
' proxy and activity base classes, the entry binding, the property serializer, the designer
' attributes, the connection to the repository, and the host's proxy publisher and validation
' error collection. The workflow designer and server themselves are not here; a host drives a proxy
' through WriteXml, ReadXml, Validate and Publish.
Imports System.Workflow.ComponentModel
Imports Laserfiche.ComponentModel
Imports Laserfiche.RepositoryAccess
Imports Laserfiche.Workflow.Activity.Base
Imports Laserfiche.Workflow.ComponentModel

Namespace Laserfiche.Workflow.Activity.Base

    ''' <summary>
    ''' The repository entry an activity is bound to.
    ''' </summary>
    Public Class EntryInformation82
        Public Property Id As Integer
    End Class

End Namespace

Namespace Laserfiche.Workflow.Activity

    Public NotInheritable Class ConnectionWrapper
        Implements IDisposable

        Public Sub New(ByVal connection As Object)
            Me.Connection = connection
        End Sub

        Public Property Connection As Object

        ''' <summary>
        ''' The connection belongs to the workflow server, which gave it; the wrapper only lets go.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Connection = Nothing
        End Sub

    End Class

    Public Module ActivityExecutionContextExtensions

        ''' <summary>
        ''' The connection the workflow server gives the activity: the repository session that the
        ''' execution context carries.
        ''' </summary>
        <Extension()>
        Public Function OpenConnectionRA91(ByVal executionContext As ActivityExecutionContext) As ConnectionWrapper
            Return New ConnectionWrapper(executionContext.GetService(GetType(Session)))
        End Function

    End Module

End Namespace

Namespace Laserfiche.Workflow.ComponentModel

    Public Interface IWorkflowProxyPublisher
        Sub AssignToProperty(ByVal proxy As Object, ByVal propertyName As String, ByVal value As Object)
    End Interface

    Public Interface IValidationErrorCollection
        Sub AddError(ByVal message As String)
    End Interface

    ''' <summary>
    ''' The host's publisher: assigns each published value to the activity's property of that name.
    ''' </summary>
    Public Class ActivityPublisher
        Implements IWorkflowProxyPublisher

        Private ReadOnly _activity As Object

        Public Sub New(ByVal activity As Object)
            _activity = activity
        End Sub

        Public Sub AssignToProperty(ByVal proxy As Object, ByVal propertyName As String, ByVal value As Object) Implements IWorkflowProxyPublisher.AssignToProperty
            _activity.GetType().GetProperty(propertyName).SetValue(_activity, value, Nothing)
        End Sub

    End Class

    ''' <summary>
    ''' The host's list of validation errors.
    ''' </summary>
    Public Class ValidationErrorCollection
        Inherits List(Of String)
        Implements IValidationErrorCollection

        Public Sub AddError(ByVal message As String) Implements IValidationErrorCollection.AddError
            Add(message)
        End Sub

    End Class

    ''' <summary>
    ''' Writes and reads one property of a proxy as an element of that name holding the value as
    ''' XmlSerializer writes it for the property's type.
    ''' </summary>
    Public NotInheritable Class PropertySerializer

        Public Shared Sub Serialize(Of T)(ByVal value As T, ByVal writer As XmlWriter, ByVal propertyName As String)
            writer.WriteStartElement(propertyName)
            Call New XmlSerializer(GetType(T)).Serialize(writer, value)
            writer.WriteEndElement()
        End Sub

        Public Shared Function Deserialize(Of T)(ByVal reader As XmlReader, ByVal propertyName As String) As T
            reader.ReadStartElement(propertyName)
            Dim value As T = CType(New XmlSerializer(GetType(T)).Deserialize(reader), T)
            reader.ReadEndElement()
            Return value
        End Function

    End Class

End Namespace

Namespace Laserfiche.Custom.Activities

    Public Enum CustomTokenType
        [String]
    End Enum

    Public MustInherit Class CustomSingleEntryActivityProxy

        Protected Const EntryInformationPropertyName As String = "EntryInformation"

        Private _EntryInformation As EntryInformation82

        Public Event PropertyChanged As EventHandler(Of PropertyValueChangedEventArgs)

        Public Overridable Property EntryInformation() As EntryInformation82
            Get
                Return _EntryInformation
            End Get
            Set(ByVal value As EntryInformation82)
                If Not Object.Equals(_EntryInformation, value) Then
                    Dim _oldValue As EntryInformation82 = _EntryInformation
                    _EntryInformation = value
                    OnPropertyChanged(EntryInformationPropertyName, _oldValue, value)
                End If
            End Set
        End Property

        Protected Sub OnPropertyChanged(ByVal propertyName As String, ByVal oldValue As Object, ByVal newValue As Object)
            ' The designer's editors follow the property by name; the values are read back from the proxy.
            RaiseEvent PropertyChanged(Me, New PropertyValueChangedEventArgs(propertyName))
        End Sub

        Public Overridable Function GetPropertyNames() As ReadOnlyCollection(Of String)
            Return New List(Of String) From {EntryInformationPropertyName}.AsReadOnly()
        End Function

        Public Overridable Function GetProperty(ByVal propertyName As String) As Object
            If propertyName = EntryInformationPropertyName Then Return EntryInformation
            Return Nothing
        End Function

        Public Overridable Function SetProperty(ByVal propertyName As String, ByVal value As Object) As Boolean
            If propertyName <> EntryInformationPropertyName Then Return False
            EntryInformation = CType(value, EntryInformation82)
            Return True
        End Function

        Public Overridable Sub Publish(ByVal publisher As IWorkflowProxyPublisher)
            publisher.AssignToProperty(Me, EntryInformationPropertyName, EntryInformation)
        End Sub

        Protected Overridable Sub ReadProperties(ByVal reader As XmlReader)
            EntryInformation = PropertySerializer.Deserialize(Of EntryInformation82)(reader, EntryInformationPropertyName)
        End Sub

        Protected Overridable Sub WriteProperties(ByVal writer As XmlWriter)
            PropertySerializer.Serialize(Of EntryInformation82)(EntryInformation, writer, EntryInformationPropertyName)
        End Sub

        ''' <summary>
        ''' The base has no rule of its own for the entry.
        ''' </summary>
        Protected Overridable Sub ValidateProperty(ByVal propertyName As String, ByVal collection As IValidationErrorCollection)
        End Sub

        ''' <summary>
        ''' The proxy as the workflow definition holds it: an element named after the proxy's type.
        ''' </summary>
        Public Sub WriteXml(ByVal writer As XmlWriter)
            writer.WriteStartElement(Me.GetType().Name)
            WriteProperties(writer)
            writer.WriteEndElement()
        End Sub

        Public Sub ReadXml(ByVal reader As XmlReader)
            reader.ReadStartElement(Me.GetType().Name)
            ReadProperties(reader)
            reader.ReadEndElement()
        End Sub

        Public Sub Validate(ByVal collection As IValidationErrorCollection)
            For Each propertyName As String In GetPropertyNames()
                ValidateProperty(propertyName, collection)
            Next
        End Sub

    End Class

    Public MustInherit Class CustomSingleEntryActivity
        Inherits Global.System.Workflow.ComponentModel.Activity

        Public Property EntryInformation As EntryInformation82

        ''' <summary>
        ''' What the activity tracked while it ran, for the host to read.
        ''' </summary>
        Public ReadOnly Property TrackedMessages As New List(Of String)

        Protected Function GetEntryInformation(ByVal executionContext As ActivityExecutionContext) As EntryInformation82
            Return EntryInformation
        End Function

        Protected Sub TrackInformation(ByVal message As String)
            TrackedMessages.Add("Information: " & message)
        End Sub

        Protected Sub TrackError(ByVal exception As Exception)
            TrackedMessages.Add("Error: " & exception.Message)
        End Sub

    End Class

End Namespace

Namespace Laserfiche.Custom.Activities.Design

    ''' <summary>
    ''' The editor the designer's property pane shows for the property.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public NotInheritable Class CustomEditControlAttribute
        Inherits Attribute

        Public Sub New(ByVal controlType As Type)
            Me.ControlType = controlType
        End Sub

        Public ReadOnly Property ControlType As Type
    End Class

    ''' <summary>
    ''' The property's place in the designer's property pane, lowest first.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public NotInheritable Class SortIndexAttribute
        Inherits Attribute

        Public Sub New(ByVal index As Integer)
            Me.Index = index
        End Sub

        Public ReadOnly Property Index As Integer
    End Class

    ' The attributes below only describe the activity to the designer, which is not here.

    Public NotInheritable Class ActivityImageAttribute
        Inherits Attribute

        Public Sub New(ByVal path As String, ByVal isFile As Boolean)
        End Sub
    End Class

    Public NotInheritable Class ActivityTypeAttribute
        Inherits Attribute

        Public Sub New(ByVal activityType As Type)
        End Sub
    End Class

    Public NotInheritable Class ActivityKeywordsAttribute
        Inherits Attribute

        Public Sub New(ByVal keywords As String())
        End Sub
    End Class

    Public NotInheritable Class CheckboxAttribute
        Inherits Attribute

        Public Sub New(ByVal text As String)
        End Sub
    End Class

    Public NotInheritable Class AdvertiseTokenAttribute
        Inherits Attribute

        Public Sub New(ByVal tokenName As String)
        End Sub
    End Class

    Public NotInheritable Class TextboxAttribute
        Inherits Attribute

        Public Sub New(ByVal multiline As Boolean, ByVal tokenType As CustomTokenType)
        End Sub
    End Class

    Public NotInheritable Class AllowBindingAttribute
        Inherits Attribute

        Public Sub New(ByVal allow As Boolean)
        End Sub
    End Class

    Public NotInheritable Class UseDefaultEntrySelectionEditControlAttribute
        Inherits Attribute
    End Class

End Namespace
