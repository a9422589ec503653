' Keeps a serialized DeleteOptions value and a set of WinForms controls in step, in both
' directions. When the value or the context changes, UpdatePropertyPane deserializes Me.Value and
' copies its fields into the controls, raising the Updating flag so the change handlers skip
' saving meanwhile. Each user edit then calls Save, which builds a new DeleteOptions from the
' controls and serializes it back into Me.Value. The two link labels act as click-to-cycle toggles
' whose text is stored directly.
Imports Laserfiche.ComponentModel

Partial Public Class OptionsControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    ''' <summary>
    ''' True only while UpdatePropertyPane assigns control values, so the change events those
    ''' assignments raise do not call Save and overwrite Me.Value with a half-filled state.
    ''' </summary>
    Private Updating As Boolean = False

    Public Overrides Sub Load()
        MyBase.Load()
    End Sub

    Protected Overrides Sub OnValueChanged(ByVal e As Laserfiche.ComponentModel.PropertyValueChangedEventArgs)
        MyBase.OnValueChanged(e)
        ' Reloads the controls whenever the stored value changes.
        UpdatePropertyPane()
    End Sub

    Protected Overrides Sub OnContextChanged()
        MyBase.OnContextChanged()
        UpdatePropertyPane()
    End Sub

    Public Overrides Sub Save()
        ' Built from current control state alone; nothing from the previous value is merged in.
        Dim resultOptions As New DeleteOptions
        Dim extensionList As New List(Of String)
        Dim individualExtension As String
        For Each individualExtension In Me.uiExtensionListBox.Items
            extensionList.Add(individualExtension)
        Next

        With resultOptions
            .AllFiles = Me.uiAllFilesRadioButton.Checked
            .SelectedFiles = Me.uiSelectedFilesRadioButton.Checked
            .FileSizeOption = Me.uiFileSizeCheckBox.Checked
            .SizeModerator = Me.uiSizeModeratorLinkLabel.Text
            ' CInt rounds the Decimal to the nearest integer, halves to even, so 2.5 becomes 2.
            .FileSize = CInt(Me.uiFileSizeNumeric.Value)
            .FileSizeText = Me.uiFileSizeLinkLabel.Text
            .ExtensionOption = Me.uiExtensionCheckBox.Checked
            .ExtensionList = extensionList
            .PurgeEntries = Me.uiPurgeFilesCheckBox.Checked
        End With

        Me.Value = ObjectSerializer.Serialize(resultOptions)

    End Sub

    Protected Sub UpdatePropertyPane()
        Try
            ' If this or any assignment below throws, for example a FileSize outside the numeric
            ' control's range, the catch clears Updating and shows the message, and controls set
            ' before the failure keep their new values.
            Dim deleteOptions As DeleteOptions = ObjectSerializer.Deserialize(Of DeleteOptions)(Me.Value)

            Me.Updating = True
            Me.uiAllFilesRadioButton.Checked = deleteOptions.AllFiles
            Me.uiSelectedFilesRadioButton.Checked = deleteOptions.SelectedFiles
            ' Enabled states are derived from the loaded options here, after each matching checked
            ' value is set.
            Me.uiSelectedFilesPanel.Enabled = Me.uiSelectedFilesRadioButton.Checked

            Me.uiFileSizeCheckBox.Checked = deleteOptions.FileSizeOption
            Me.uiSizeModeratorLinkLabel.Text = deleteOptions.SizeModerator
            Me.uiSizeModeratorLinkLabel.Enabled = Me.uiFileSizeCheckBox.Checked
            Me.uiFileSizeNumeric.Value = deleteOptions.FileSize
            Me.uiFileSizeNumeric.Enabled = Me.uiFileSizeCheckBox.Checked
            Me.uiFileSizeLinkLabel.Text = deleteOptions.FileSizeText
            Me.uiFileSizeLinkLabel.Enabled = Me.uiFileSizeCheckBox.Checked
            Me.uiExtensionCheckBox.Checked = deleteOptions.ExtensionOption
            Me.uiExtensionPanel.Enabled = Me.uiExtensionCheckBox.Checked
            ' Cleared first so a reload replaces the list instead of appending to it.
            Me.uiExtensionListBox.Items.Clear()

            Dim individualExtension As String
            For Each individualExtension In deleteOptions.ExtensionList
                Me.uiExtensionListBox.Items.Add(individualExtension)
            Next

            Me.uiPurgeFilesCheckBox.Checked = deleteOptions.PurgeEntries
            Me.Updating = False

        Catch ex As System.Exception
            Me.Updating = False
            Laserfiche.UI.LfMessageBox.Show(ex.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.OK)
        End Try
    End Sub

    Private Sub uiSizeModeratorLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles uiSizeModeratorLinkLabel.LinkClicked
        ' Toggles between the two texts; any other text becomes "greater than". Save stores this
        ' text as SizeModerator.
        If Me.uiSizeModeratorLinkLabel.Text = "greater than" Then
            Me.uiSizeModeratorLinkLabel.Text = "less than"
        Else
            Me.uiSizeModeratorLinkLabel.Text = "greater than"
        End If

        If Me.Updating = False Then
            Me.Save()
        End If
    End Sub

    Private Sub uiFileSizeLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles uiFileSizeLinkLabel.LinkClicked
        ' Cycles byte, kilobyte, megabyte, gigabyte and back to byte; unknown text resets to
        ' "byte(s)". The text itself is saved as FileSizeText.
        Select Case uiFileSizeLinkLabel.Text
            Case "byte(s)"
                Me.uiFileSizeLinkLabel.Text = "kilobyte(s)"
            Case "kilobyte(s)"
                Me.uiFileSizeLinkLabel.Text = "megabyte(s)"
            Case "megabyte(s)"
                Me.uiFileSizeLinkLabel.Text = "gigabyte(s)"
            Case "gigabyte(s)"
                Me.uiFileSizeLinkLabel.Text = "byte(s)"
            Case Else
                Me.uiFileSizeLinkLabel.Text = "byte(s)"
        End Select

        If Me.Updating = False Then
            Me.Save()
        End If
    End Sub

    Private Sub uiAddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiAddButton.Click
        ' Skips empty names and exact duplicates; string equality is case-sensitive, so "doc" and
        ' "DOC" both get added. Save still runs when nothing was added.
        If (String.IsNullOrEmpty(Me.uiNameTextBox.Text) = False) AndAlso (Me.uiExtensionListBox.Items.Contains(Me.uiNameTextBox.Text) = False) Then
            Me.uiExtensionListBox.Items.Add(Me.uiNameTextBox.Text)
            Me.uiNameTextBox.Text = String.Empty
        End If

        If Me.Updating = False Then
            Me.Save()
        End If
    End Sub

    Private Sub uiRemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRemoveButton.Click
        ' With nothing selected nothing is removed, but Save still runs.
        If String.IsNullOrEmpty(Me.uiExtensionListBox.SelectedItem) = False Then
            Me.uiExtensionListBox.Items.Remove(Me.uiExtensionListBox.SelectedItem)
        End If

        If Me.Updating = False Then
            Me.Save()
        End If
    End Sub

    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiAllFilesRadioButton.CheckedChanged, uiSelectedFilesRadioButton.CheckedChanged
        ' When checking one radio button clears the other, both raise this event, so Save can run
        ' twice for one click.
        If Me.Updating = False Then
            Me.Save()
        End If
    End Sub

    Private Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiPurgeFilesCheckBox.CheckedChanged, uiFileSizeCheckBox.CheckedChanged, uiExtensionCheckBox.CheckedChanged
        If Me.Updating = False Then
            Me.Save()
        End If
    End Sub

    Private Sub uiFileSizeNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiFileSizeNumeric.ValueChanged
        If Me.Updating = False Then
            Me.Save()
        End If
    End Sub
End Class
