' Designer-side proxy for the delete-electronic-files workflow activity. It holds the four
' settings an author edits or reads in the designer, stores them in the workflow definition and
' hands them to the runtime activity. The name constants tie together GetPropertyNames,
' GetProperty, SetProperty, Publish, ReadProperties, WriteProperties and ValidateProperty. Publish
' copies each value onto the DeleteElectronicFilesActivity property of the same name, so every
' constant must match the runtime property it feeds. Options carries serialized DeleteOptions
' text, which both ValidateProperty_Options here and the runtime Execute deserialize.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Xml
Imports Laserfiche.Custom.Activities
Imports Laserfiche.Custom.Activities.Design
Imports Laserfiche.Workflow.ComponentModel
Imports Laserfiche.Workflow.Activity.Base
Namespace DeleteElectronicFiles.DeleteElectronicFiles
    ''' <summary>
    ''' These attributes register the class in the designer with its description, icon, search
    ''' keywords, category and display name. ActivityType links it to DeleteElectronicFilesActivity,
    ''' which does the work at run time, and DefaultProperty selects Options first.
    ''' </summary>
    <System.ComponentModel.Description("Custom workflow activity to delete electronic files from documents.  Version 9.1.3  Copyright 2016 Altador LLC")> _
    <ActivityImage("C:\Altador\Toolkit\DeleteElectronicFiles\DeleteElectronicFiles.ico", True)> _
    <ActivityType(GetType(DeleteElectronicFilesActivity))> _
    <ActivityKeywords(New String() {"delete", "electronic files", "edoc", "efile"})> _
    <System.ComponentModel.Category("Altador Toolkit")> _
    <System.ComponentModel.DisplayName("Delete Electronic Files")> _
    <System.ComponentModel.DefaultProperty("Options")> _
    Public Class DeleteElectronicFilesActivityProxy
        Inherits CustomSingleEntryActivityProxy


        ' Define the name of the "Options" property
        Protected Const OptionsPropertyName As String = "Options"
        ''' <summary>
        ''' Holds the serialized DeleteOptions text edited through OptionsControl, and stays Nothing
        ''' until the designer or ReadProperties sets it.
        ''' </summary>
        Private _Options As Object = Nothing


        ' Define the name of the "LicenseDialog" property
        Protected Const LicenseDialogPropertyName As String = "LicenseDialog"
        ''' <summary>
        ''' This value is only stored, serialized and published; nothing in this class reads its
        ''' contents.
        ''' </summary>
        Private _LicenseDialog As Object = Nothing
        <CustomEditControl(GetType(LicenseControl))>
        <SortIndexAttribute(14)>
        <DisplayName("License Dialog")>
        Public Property LicenseDialog() As Object

            Get
                Return _LicenseDialog
            End Get
            Set(ByVal value As Object)
                ' Object.Equals copes with Nothing on either side. Skipping equal values keeps
                ' OnPropertyChanged from firing when nothing changed, and the other setters follow
                ' the same pattern.
                If Not Object.Equals(_LicenseDialog, value) Then

                    Dim _oldValue As Object = _LicenseDialog
                    _LicenseDialog = value
                    OnPropertyChanged(LicenseDialogPropertyName, _oldValue, value)

                End If
            End Set
        End Property

        ' Define the name of the "Success" property
        Protected Const SuccessPropertyName As String = "Success"
        Private _Success As Boolean = False

        ''' <summary>
        ''' Success is hidden from the property grid but advertised as a token, so later workflow
        ''' steps can read the outcome that Execute sets. It defaults to False here, while the
        ''' runtime field starts True.
        ''' </summary>
        <CheckboxAttribute("Check this box")> _
        <SortIndexAttribute(16)> _
         <DisplayName("Success")> _
         <Browsable(False)> _
         <AdvertiseToken("Success")> _
        Public Property Success() As Boolean
            Get
                Return _Success
            End Get
            Set(ByVal value As Boolean)
                If _Success.Equals(value) = False Then
                    Dim _oldValue As Boolean = _Success
                    _Success = value
                    OnPropertyChanged(SuccessPropertyName, _oldValue, value)
                End If
            End Set
        End Property

        ' Define the name of the "ReturnMessage" property
        Protected Const ReturnMessagePropertyName As String = "ReturnMessage"
        Private _ReturnMessage As String = ""

        ''' <summary>
        ''' Also hidden and advertised as a token. Execute fills it with an error or no-match
        ''' message, or with an empty string after a deletion.
        ''' </summary>
        <DisplayName("Return Message")> _
        <SortIndexAttribute(18)> _
        <Browsable(False)> _
        <AdvertiseToken("Return Message")>
        <Textbox(False, CustomTokenType.String)> _
        Public Property ReturnMessage() As String
            Get
                Return _ReturnMessage
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_ReturnMessage, value) Then
                    Dim _oldValue As String = _ReturnMessage
                    _ReturnMessage = value
                    OnPropertyChanged(ReturnMessagePropertyName, _oldValue, value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The sort indexes order the grid as Options (12), License Dialog (14), Success (16),
        ''' Return Message (18), then the entry selector (80).
        ''' </summary>
        <DisplayName("Options")> _
         <CustomEditControl(GetType(OptionsControl))> _
         <SortIndexAttribute(12)> _
        Public Property Options() As Object
            Get
                Return _Options
            End Get
            Set(ByVal value As Object)
                If Not Object.Equals(_Options, value) Then
                    Dim _oldValue As Object = _Options
                    _Options = value
                    OnPropertyChanged(OptionsPropertyName, _oldValue, value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' This override only adds designer attributes: token binding is allowed and the default
        ''' entry picker is used, while storage stays in the base class.
        ''' </summary>
        <AllowBinding(True)> _
        <SortIndexAttribute(80)> _
        <DisplayName("Entry")> _
        <UseDefaultEntrySelectionEditControl()> _
        Public Overrides Property EntryInformation() As EntryInformation82
            Get
                Return MyBase.EntryInformation
            End Get
            Set(ByVal value As EntryInformation82)
                MyBase.EntryInformation = value
            End Set
        End Property

        ''' <summary>
        ''' Appends the four names after the base list. A new property needs its constant added here
        ''' and in each dispatcher below.
        ''' </summary>
        Public Overrides Function GetPropertyNames() As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

            Dim propertyList As List(Of String) = New List(Of String)(MyBase.GetPropertyNames())
            propertyList.Add(OptionsPropertyName)
            propertyList.Add(LicenseDialogPropertyName)
            propertyList.Add(SuccessPropertyName)
            propertyList.Add(ReturnMessagePropertyName)
            Return propertyList.AsReadOnly()

        End Function

        ''' <summary>
        ''' Tests the name against each constant in turn, and any other name falls through to the
        ''' base class.
        ''' </summary>
        Public Overrides Function GetProperty(ByVal propertyName As String) As Object

            If (propertyName = OptionsPropertyName) Then
                Return Me.Options
            Else
                If (propertyName = LicenseDialogPropertyName) Then
                    Return LicenseDialog
                Else
                    If (propertyName = SuccessPropertyName) Then
                        Return Me.Success
                    Else
                        If (propertyName = ReturnMessagePropertyName) Then
                            Return Me.ReturnMessage
                        Else
                            Return MyBase.GetProperty(propertyName)
                        End If
                    End If
                End If
            End If

        End Function

        ''' <summary>
        ''' Returns True once one of the four properties is set. For Success the value must be
        ''' convertible by CType to Boolean, otherwise the cast throws.
        ''' </summary>
        Public Overrides Function SetProperty(ByVal propertyName As String, ByVal value As Object) As Boolean

            If (propertyName = OptionsPropertyName) Then
                Me.Options = value
                Return True
            Else
                If (propertyName = LicenseDialogPropertyName) Then
                    LicenseDialog = value
                    Return True
                Else
                    If (propertyName = SuccessPropertyName) Then
                        Me.Success = CType(value, Boolean)
                        Return True
                    Else
                        If (propertyName = ReturnMessagePropertyName) Then
                            Me.ReturnMessage = CType(value, String)
                            Return True
                        Else
                            Return MyBase.SetProperty(propertyName, value)
                        End If
                    End If
                End If
            End If

        End Function

        ''' <summary>
        ''' Publishes the base values first, then assigns each property to the runtime activity's
        ''' property of the same name.
        ''' </summary>
        Public Overrides Sub Publish(ByVal publisher As Laserfiche.Workflow.ComponentModel.IWorkflowProxyPublisher)

            MyBase.Publish(publisher)
            publisher.AssignToProperty(Me, OptionsPropertyName, Me.Options)
            publisher.AssignToProperty(Me, LicenseDialogPropertyName, LicenseDialog)
            publisher.AssignToProperty(Me, SuccessPropertyName, Me.Success)
            publisher.AssignToProperty(Me, ReturnMessagePropertyName, Me.ReturnMessage)

        End Sub

        ''' <summary>
        ''' Reads the base properties, then the four values in the order WriteProperties writes
        ''' them. Going through the setters also raises change notifications.
        ''' </summary>
        Protected Overrides Sub ReadProperties(ByVal reader As System.Xml.XmlReader)

            MyBase.ReadProperties(reader)
            Me.Options = PropertySerializer.Deserialize(Of Object)(reader, OptionsPropertyName)
            LicenseDialog = PropertySerializer.Deserialize(Of Object)(reader, LicenseDialogPropertyName)
            Me.Success = PropertySerializer.Deserialize(Of Boolean)(reader, SuccessPropertyName)
            Me.ReturnMessage = PropertySerializer.Deserialize(Of String)(reader, ReturnMessagePropertyName)

        End Sub

        ''' <summary>
        ''' Writes the base properties, then the four values under their constant names. Keep the
        ''' order and the names in step with ReadProperties.
        ''' </summary>
        Protected Overrides Sub WriteProperties(ByVal writer As System.Xml.XmlWriter)

            MyBase.WriteProperties(writer)
            PropertySerializer.Serialize(Of Object)(Me.Options, writer, OptionsPropertyName)
            PropertySerializer.Serialize(Of Object)(LicenseDialog, writer, LicenseDialogPropertyName)
            PropertySerializer.Serialize(Of Boolean)(Me.Success, writer, SuccessPropertyName)
            PropertySerializer.Serialize(Of String)(Me.ReturnMessage, writer, ReturnMessagePropertyName)

        End Sub

        ''' <summary>
        ''' Base validation always runs first. Only Options has a real rule; the other three
        ''' handlers are empty overridable hooks.
        ''' </summary>
        Protected Overrides Sub ValidateProperty(ByVal propertyName As String, ByVal collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)

            MyBase.ValidateProperty(propertyName, collection)
            If (propertyName = OptionsPropertyName) Then
                Me.ValidateProperty_Options(collection)
            Else
                If (propertyName = LicenseDialogPropertyName) Then
                    ValidateProperty_LicenseDialog(collection)
                Else
                    If (propertyName = SuccessPropertyName) Then
                        Me.ValidateProperty_Success(collection)
                    Else
                        If (propertyName = ReturnMessagePropertyName) Then
                            Me.ValidateProperty_ReturnMessage(collection)
                        End If
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Deserializes the same DeleteOptions text that Execute uses. If SelectedFiles is on but
        ''' neither FileSizeOption nor ExtensionOption is, Execute can never match and always
        ''' reports failure, so the error is raised at design time. For example, SelectedFiles True
        ''' with both criteria False adds the error.
        ''' </summary>
        Protected Overridable Sub ValidateProperty_Options(ByVal collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)

            Dim opts As DeleteOptions = ObjectSerializer.Deserialize(Of DeleteOptions)(CStr(Options))

            If (opts.SelectedFiles = True) Then
                If ((opts.FileSizeOption = False) And (opts.ExtensionOption = False)) Then
                    collection.AddError("Option to delete selected files has been selected but no selection criteria have been checked.")
                End If
            End If

        End Sub

        Protected Overridable Sub ValidateProperty_Success(ByVal collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)

        End Sub

        Protected Overridable Sub ValidateProperty_ReturnMessage(ByVal collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)

        End Sub

        Protected Overridable Sub ValidateProperty_LicenseDialog(ByVal collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)

        End Sub

    End Class
End Namespace
