' Runtime side of the delete-electronic-files activity: for the bound repository entry, it deletes
' the document's electronic file when the DeleteOptions criteria match and reports the outcome
' through Success and ReturnMessage. A shared constructor first hooks assembly resolution so the
' licensing library can load from an embedded resource. Execute opens a repository session, checks
' the license and the entry, decides from the options whether to delete, and can purge matching
' recycle bin rows. Its Finally releases the session and the license.
Imports System.Workflow.ComponentModel
Imports LogicNP.CryptoLicensing
Imports Laserfiche.RepositoryAccess
Imports Laserfiche.Workflow.ComponentModel
Imports Laserfiche.Custom.Activities
Imports Laserfiche.Workflow.Activity
Imports System.IO

Namespace DeleteElectronicFiles

    Public Class DeleteElectronicFilesActivity
        Inherits CustomSingleEntryActivity

        'license the activity
        'Declare variable
        Private _Options As Object = String.Empty
        'Load the assembly
        Public Shared Function CurrentDomain_AssemblyResolve(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
            ' load from the embedded resources
            If args.Name.Contains("LogicNP.CryptoLicensing") Then

                For Each name As String In System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceNames()
                    If (name.EndsWith("LogicNP.CryptoLicensing.dll")) Then
                        Dim input As Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(name)
                        Dim assemblyData(CType(input.Length, Integer)) As Byte
                        input.Read(assemblyData, 0, assemblyData.Length)
                        Return Reflection.Assembly.Load(assemblyData)
                    End If
                Next
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' The shared constructor runs once for the type, before any instance is created, so the
        ''' handler is registered before Execute creates a license.
        ''' </summary>
        Shared Sub New()

            AddHandler System.AppDomain.CurrentDomain.AssemblyResolve, New ResolveEventHandler(AddressOf CurrentDomain_AssemblyResolve)

        End Sub
        ''' <summary>
        ''' Holds the serialized DeleteOptions text published by the proxy, which Execute
        ''' deserializes on each run.
        ''' </summary>
        Public Property Options() As Object
            Get
                Return _Options
            End Get
            Set(ByVal value As Object)
                _Options = value
            End Set
        End Property

        Private _Success As Boolean = True

        Public Property Success() As Boolean
            Get
                Return _Success
            End Get
            Set(ByVal value As Boolean)
                _Success = value
            End Set
        End Property

        Private _ReturnMessage As String = ""

        Public Property ReturnMessage() As String
            Get
                Return _ReturnMessage
            End Get
            Set(ByVal value As String)
                _ReturnMessage = value
            End Set
        End Property


        Private _LicenseDialog As Object = String.Empty

        Public Property LicenseDialog() As Object

            Get
                Return _LicenseDialog
            End Get
            Set(ByVal value As Object)
                _LicenseDialog = value
            End Set
        End Property

        ''' <summary>
        ''' License, entry-type and electronic-file failures are thrown inside the inner Try, so one
        ''' Catch sets Success to False, copies the message, logs the error and closes the activity.
        ''' </summary>
        Protected Overrides Function Execute(ByVal executionContext As ActivityExecutionContext) As ActivityExecutionStatus
            Using connectionWrapper As ConnectionWrapper = executionContext.OpenConnectionRA91()

                Dim session As Session = CType(connectionWrapper.Connection, Session)
                Dim Identifier As Integer = Me.GetEntryInformation(executionContext).Id

                Dim license As CryptoLicense = Nothing

                Dim doc As EntryInfo = Nothing

                ' The license is created before the Try so that the Finally can dispose it.
                license = LicenseModule.CreateLicense()

                Try

                    ' This call sits outside the inner Try, so an exception here leaves Execute
                    ' without setting Success or ReturnMessage; the Finally still releases the
                    ' session and the license.
                    doc = Laserfiche.RepositoryAccess.Entry.GetEntryInfo(Identifier, session)

                    Try
                        If license.Status <> LicenseStatus.Valid Then
                            Throw New Exception("This activity is not licensed or the evaluation period is over.")
                        End If

                        ' This check must come before the DocumentInfo cast on the next test,
                        ' which would fail for a non-document entry.
                        If doc.EntryType <> EntryType.Document Then
                            Throw New Exception("Bound entry must be a document.")
                        End If
                        If CType(doc, DocumentInfo).IsElectronicDocument = False Then
                            Throw New Exception("No electronic file found attached to bound entry.")
                        End If

                        Dim edoc As DocumentInfo = CType(doc, DocumentInfo)
                        Dim setup As DeleteOptions = ObjectSerializer.Deserialize(Of DeleteOptions)(Options)

                        Dim Evaluate As Boolean = False

                        'Warn for an evaluation license
                        If (license.IsEvaluationLicense) Then
                            ' An evaluation license is only logged as information, and the run
                            ' continues.
                            TrackInformation("The evaluation license for this activity is: " & license.Status.ToString())
                        End If


                        ' AllFiles deletes regardless of the criteria. Otherwise each enabled
                        ' criterion is tested on its own and the results are combined below.
                        If (setup.AllFiles = True) Then
                            Evaluate = True

                        Else

                            Dim ExtensionResult As Boolean = False
                            Dim FileSizeResult As Boolean = False

                            Dim Ext As String
                            If (setup.ExtensionOption = True) Then

                                For Each Ext In setup.ExtensionList

                                    ' The comparison ignores case, so the list entry "pdf" matches
                                    ' the extension "PDF", and the loop stops at the first match.
                                    If (Ext.ToUpper = edoc.Extension.ToUpper) Then
                                        ExtensionResult = True
                                        Exit For
                                    End If

                                Next

                            End If

                            If (setup.FileSizeOption = True) Then
                                ' The number is scaled by 1024 for each unit step, so 5 with
                                ' "kilobyte(s)" becomes 5120. Unit text that is not recognized
                                ' leaves the number unscaled.
                                Dim FileSize As Long = setup.FileSize
                                Dim SizeText As String = setup.FileSizeText

                                'convert file size text to number
                                If (SizeText = "byte(s)") Then
                                    FileSize = FileSize * 1
                                ElseIf (SizeText = "kilobyte(s)") Then
                                    FileSize = FileSize * 1024
                                ElseIf (SizeText = "megabyte(s)") Then
                                    FileSize = FileSize * 1024 * 1024
                                ElseIf (SizeText = "gigabyte(s)") Then
                                    FileSize = FileSize * 1024 * 1024 * 1024
                                End If

                                ' The comparisons are strict: with a limit of 5120 and "greater
                                ' than", a 6000-byte file matches but a 5120-byte file does not.
                                ' Any other moderator text leaves FileSizeResult False.
                                If (setup.SizeModerator = "greater than") Then
                                    If (edoc.ElecDocumentSize > FileSize) Then
                                        FileSizeResult = True
                                    End If
                                ElseIf (setup.SizeModerator = "less than") Then
                                    If (edoc.ElecDocumentSize < FileSize) Then
                                        FileSizeResult = True
                                    End If

                                End If

                            End If

                            ' With both criteria enabled, both must match; with one enabled, its
                            ' result decides alone; with none, nothing is deleted.
                            If ((setup.ExtensionOption = True) And (setup.FileSizeOption = True)) Then

                                Evaluate = ExtensionResult And FileSizeResult

                            ElseIf (setup.ExtensionOption = True) Then

                                Evaluate = ExtensionResult

                            ElseIf (setup.FileSizeOption = True) Then

                                Evaluate = FileSizeResult

                            Else
                                Evaluate = False

                            End If

                        End If

                        If (Evaluate) Then
                            ' Holds an exclusive lock on the document for the delete and releases
                            ' it afterwards.
                            edoc.Lock(LockType.Exclusive)
                            edoc.DeleteEdoc()
                            edoc.Unlock()

                            'Optionally purge entries from recycle bin
                            If (setup.PurgeEntries = True) Then

                                ' Lists recycle bin rows for this entry id by delete time, then
                                ' purges only rows with the same id whose type is Document.
                                Dim listing As RecycleBinListing = RecycleBin.GetListing(Identifier, RecycleBinColumn.DeleteTime, SortDirection.Ascending, session)
                                For Each row As RecycleBinListingRow In listing
                                    If (row.EntryId = Identifier) Then
                                        If (row.ObjectType = RecycleBinObjectType.Document) Then
                                            row.Purge()
                                        End If
                                    End If
                                Next

                            End If
                            Me.Success = True
                            Me.ReturnMessage = ""
                        Else
                            ' A non-match is reported as a failure without throwing, so the
                            ' activity still ends through the base Execute.
                            Me.Success = False
                            Me.ReturnMessage = "No electronic file found meeting the selection criteria."

                        End If


                        edoc.Dispose()

                    Catch ex As Exception
                        Me.Success = False
                        Me.ReturnMessage = ex.Message
                        TrackError(ex)
                        Return ActivityExecutionStatus.Closed
                    End Try


                Finally
                    ' This block runs even after the Catch returns, so the session and license are
                    ' released on every path. doc is still Nothing only if GetEntryInfo failed.
                    If (doc IsNot Nothing) Then doc.Dispose()
                    session.Close()
                    license.Dispose()
                End Try


            End Using
            ' Reached only when the inner Try finishes without an exception.
            Return MyBase.Execute(executionContext)
        End Function

    End Class

End Namespace
