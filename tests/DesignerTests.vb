Imports Laserfiche.UI.EditPanel

' The editors are Windows Forms controls driven on one thread, and the message box writes to the
' shared standard error, so the tests do not run in parallel.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DesignerTests

    ''' <summary>
    ''' Shows the editor in a window and binds it to the proxy's property, as the designer does.
    ''' </summary>
    Private Shared Function Open(Of T As EditPanelControlBase)(ByVal proxy As DeleteElectronicFilesActivityProxy, ByVal propertyName As String) As T
        ' The window is shown so that the editor's controls are visible, because
        ' Button.PerformClick does nothing for a control that cannot be selected. Bind runs before
        ' Load because Value reads nothing until the editor is bound.
        Dim editor As T = Activator.CreateInstance(Of T)()
        Dim window As New Form()
        window.Controls.Add(editor)
        window.Show()
        editor.Bind(proxy, propertyName)
        editor.Load()
        Return editor
    End Function

    Private Shared Sub Raise(ByVal control As Control, ByVal onEvent As String, ByVal e As EventArgs)
        ' Calls a protected OnXxx method through reflection. This raises events, such as a link
        ' click, that the controls offer no public way to trigger.
        control.GetType().GetMethod(onEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, {e})
    End Sub

    Private Shared Function StoredOptions(ByVal proxy As DeleteElectronicFilesActivityProxy) As DeleteOptions
        ' Reads the options back from the proxy, so the assertions check what the editor wrote and
        ' not just what its controls show.
        Return ObjectSerializer.Deserialize(Of DeleteOptions)(CStr(proxy.Options))
    End Function

    <Fact>
    Public Sub OptionsEditorSavesEachChoiceAndShowsItAgain()
        Dim proxy As New DeleteElectronicFilesActivityProxy()
        Dim editor As OptionsControl = Open(Of OptionsControl)(proxy, "Options")
        ' The default options select all files, so the selected-files criteria start disabled.
        Assert.False(editor.uiSelectedFilesPanel.Enabled)

        editor.uiSelectedFilesRadioButton.PerformClick()
        Assert.True(editor.uiSelectedFilesPanel.Enabled)
        Assert.False(editor.uiExtensionPanel.Enabled)
        editor.uiFileSizeCheckBox.Checked = True
        ' One click on each link label is expected to give the texts asserted below: "less than"
        ' and "kilobyte(s)".
        Raise(editor.uiSizeModeratorLinkLabel, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
        Raise(editor.uiFileSizeLinkLabel, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
        editor.uiFileSizeNumeric.Value = 5
        editor.uiExtensionCheckBox.Checked = True
        Assert.True(editor.uiExtensionPanel.Enabled)
        editor.uiNameTextBox.Text = "pdf"
        ' After two adds of "pdf", an add of empty text and a remove, the saved list holds "pdf"
        ' once.
        editor.uiAddButton.PerformClick()
        editor.uiNameTextBox.Text = "pdf"
        editor.uiAddButton.PerformClick()
        editor.uiNameTextBox.Text = ""
        editor.uiAddButton.PerformClick()
        editor.uiRemoveButton.PerformClick()
        editor.uiPurgeFilesCheckBox.Checked = True

        ' Save is never called, so every choice must reach the proxy as the controls change.
        Dim saved As DeleteOptions = StoredOptions(proxy)
        Assert.False(saved.AllFiles)
        Assert.True(saved.SelectedFiles)
        Assert.True(saved.FileSizeOption)
        Assert.Equal("less than", saved.SizeModerator)
        Assert.Equal(5, saved.FileSize)
        Assert.Equal("kilobyte(s)", saved.FileSizeText)
        Assert.True(saved.ExtensionOption)
        Assert.Equal({"pdf"}, saved.ExtensionList)
        Assert.True(saved.PurgeEntries)

        ' A second editor bound to the same proxy must load every saved choice, and its own edits,
        ' like the remove below, write through too.
        Dim again As OptionsControl = Open(Of OptionsControl)(proxy, "Options")
        Assert.True(again.uiSelectedFilesRadioButton.Checked)
        Assert.Equal("less than", again.uiSizeModeratorLinkLabel.Text)
        Assert.Equal(5D, again.uiFileSizeNumeric.Value)
        Assert.Equal("kilobyte(s)", again.uiFileSizeLinkLabel.Text)
        Assert.True(again.uiExtensionPanel.Enabled)
        Assert.True(again.uiPurgeFilesCheckBox.Checked)
        again.uiExtensionListBox.SelectedIndex = 0
        again.uiRemoveButton.PerformClick()
        Assert.Empty(StoredOptions(proxy).ExtensionList)
    End Sub

    <Fact>
    Public Sub OptionsEditorShowsAnUnreadableValueInTheMessageBox()
        Dim proxy As New DeleteElectronicFilesActivityProxy() With {.Options = "not options"}
        Dim messages As New StringWriter()
        Dim standardError As TextWriter = Console.Error
        Dim editor As OptionsControl
        ' The LfMessageBox stub writes "caption: text" to standard error. Capturing it shows the
        ' load error went through the message box. The Finally restores the shared stream even if
        ' Open throws.
        Console.SetError(messages)
        Try
            editor = Open(Of OptionsControl)(proxy, "Options")
        Finally
            Console.SetError(standardError)
        End Try
        Assert.StartsWith("Error: ", messages.ToString())
        ' Loading an unreadable value must leave the stored text as it was, not replace it with
        ' defaults.
        Assert.Equal("not options", proxy.Options)

        ' A change the user makes after the error is still saved.
        editor.uiPurgeFilesCheckBox.Checked = True
        Assert.True(StoredOptions(proxy).PurgeEntries)
    End Sub

    <Fact>
    Public Sub LicenseLabelHighlightsAndOpensTheDialogWithTheRefusedStatus()
        Dim editor As LicenseControl = Open(Of LicenseControl)(New DeleteElectronicFilesActivityProxy(), "LicenseDialog")
        Dim label As Control = editor.Controls("lblSetup")
        ' Hovering changes the label's back colour, and leaving must restore a different one.
        Raise(label, "OnMouseEnter", EventArgs.Empty)
        Dim highlighted As Drawing.Color = label.BackColor
        Raise(label, "OnMouseLeave", EventArgs.Empty)
        Assert.NotEqual(highlighted, label.BackColor)

        Dim shown As String = Nothing
        ' The click is expected to open the dialog modally, so Raise returns only after the dialog
        ' closes. A Windows Forms timer ticks inside that modal loop to read the status and close
        ' the dialog.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As LicenseDialog = Application.OpenForms.OfType(Of LicenseDialog)().FirstOrDefault()
                ' Ticks before the dialog appears do nothing. The timer is stopped before closing
                ' so that no later tick runs.
                If dialog Is Nothing Then Return
                timer.Stop()
                shown = dialog.uiStatusLabel.Text
                dialog.uiCloseButton.PerformClick()
            End Sub
        timer.Start()
        Raise(label, "OnClick", EventArgs.Empty)
        ' LicenseDialog shows the stub's status, which is always Invalid.
        Assert.Equal("License status: Invalid", shown)
        Assert.Empty(Application.OpenForms.OfType(Of LicenseDialog)())
    End Sub

    <Fact>
    Public Sub SettingsSurviveTheWorkflowDefinitionAndGoByName()
        Dim proxy As New DeleteElectronicFilesActivityProxy()
        Assert.True(proxy.SetProperty("Options", ObjectSerializer.Serialize(New DeleteOptions With {.PurgeEntries = True})))
        Assert.True(proxy.SetProperty("LicenseDialog", "seen"))
        Assert.True(proxy.SetProperty("Success", "True"))
        Assert.True(proxy.SetProperty("ReturnMessage", "done"))
        Assert.True(proxy.SetProperty("EntryInformation", New EntryInformation82 With {.Id = 7}))
        ' An unknown name is refused with False, not an exception.
        Assert.False(proxy.SetProperty("Unknown", 1))

        Dim xml As New StringBuilder()
        Using writer As XmlWriter = XmlWriter.Create(xml)
            proxy.WriteXml(writer)
        End Using
        Dim copy As New DeleteElectronicFilesActivityProxy()
        Using reader As XmlReader = XmlReader.Create(New StringReader(xml.ToString()))
            copy.ReadXml(reader)
        End Using

        ' The names come back with the base's EntryInformation first, followed by the proxy's own
        ' properties.
        Assert.Equal({"EntryInformation", "Options", "LicenseDialog", "Success", "ReturnMessage"}, copy.GetPropertyNames())
        For Each name As String In {"Options", "LicenseDialog", "Success", "ReturnMessage"}
            Assert.Equal(proxy.GetProperty(name), copy.GetProperty(name))
        Next
        Assert.Equal(7, CType(copy.GetProperty("EntryInformation"), EntryInformation82).Id)
        Assert.Throws(Of InvalidCastException)(Function() copy.SetProperty("Success", "not a boolean"))
    End Sub

    Private Shared Function ValidationErrors(ByVal options As DeleteOptions) As ValidationErrorCollection
        Dim proxy As New DeleteElectronicFilesActivityProxy()
        ' Nothing leaves Options unset, which shows how validation handles a proxy that was never
        ' edited.
        If options IsNot Nothing Then proxy.Options = ObjectSerializer.Serialize(options)
        Dim errors As New ValidationErrorCollection()
        proxy.Validate(errors)
        Return errors
    End Function

    <Fact>
    Public Sub ValidationRejectsSelectedFilesWithoutCriteriaOnly()
        ' The only rule checked here: choosing selected files needs at least one criterion. A
        ' single extension criterion is enough, as the last case shows.
        Assert.Equal({"Option to delete selected files has been selected but no selection criteria have been checked."},
                     ValidationErrors(New DeleteOptions With {.AllFiles = False, .SelectedFiles = True}))
        Assert.Empty(ValidationErrors(Nothing))
        Assert.Empty(ValidationErrors(New DeleteOptions()))
        Assert.Empty(ValidationErrors(New DeleteOptions With {.AllFiles = False, .SelectedFiles = True, .ExtensionOption = True}))
    End Sub

    <Fact>
    Public Sub ObjectSerializerGivesDefaultsForEmptyTextAndNothingForUnreadableText()
        ' Empty text gives default options, where AllFiles is on. Text that does not parse, such
        ' as an unclosed element, gives Nothing and not an exception.
        Assert.True(ObjectSerializer.Deserialize(Of DeleteOptions)("").AllFiles)
        Assert.Null(ObjectSerializer.Deserialize(Of DeleteOptions)("<DeleteOptions>"))
    End Sub

End Class
