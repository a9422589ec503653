' Stand-in for the document repository and its access library (Laserfiche.RepositoryAccess), which
' cannot be had here: an in-memory repository of documents with an electronic file (extension and
' size), opened through sessions, with locks and a recycle bin. A host fills it with AddDocument.
Namespace Laserfiche.RepositoryAccess

    Public Enum EntryType
        Document
    End Enum

    Public Enum LockType
        Exclusive
    End Enum

    Public Enum RecycleBinColumn
        DeleteTime
    End Enum

    Public Enum SortDirection
        Ascending
    End Enum

    Public Enum RecycleBinObjectType
        Document
    End Enum

    Public Class Repository

        Friend ReadOnly Documents As New Dictionary(Of Integer, StoredDocument)
        ''' <summary>
        ''' Rows are added as files are deleted, so the list is in ascending delete time.
        ''' </summary>
        Friend ReadOnly RecycleBin As New List(Of RecycleBinListingRow)

        ''' <summary>
        ''' Adds a document whose electronic file has this extension (without the dot) and size in
        ''' bytes, and returns its entry id.
        ''' </summary>
        Public Function AddDocument(ByVal extension As String, ByVal size As Long) As Integer
            Dim id As Integer = Documents.Count + 1
            Documents.Add(id, New StoredDocument With {.Extension = extension, .Size = size, .HasElectronicFile = True})
            Return id
        End Function

    End Class

    Friend Class StoredDocument
        Public Extension As String
        Public Size As Long
        Public HasElectronicFile As Boolean
        Public LockedBy As DocumentInfo
    End Class

    Public Class Session

        Private ReadOnly _repository As Repository
        Private _closed As Boolean = False

        Public Sub New(ByVal repository As Repository)
            _repository = repository
        End Sub

        Friend ReadOnly Property Repository As Repository
            Get
                If _closed Then Throw New InvalidOperationException("The session is closed.")
                Return _repository
            End Get
        End Property

        Public Sub Close()
            _closed = True
        End Sub

    End Class

    Public NotInheritable Class Entry

        Public Shared Function GetEntryInfo(ByVal id As Integer, ByVal session As Session) As EntryInfo
            Dim stored As StoredDocument = Nothing
            If Not session.Repository.Documents.TryGetValue(id, stored) Then
                Throw New ArgumentException("Entry " & id & " does not exist in the repository.")
            End If
            Return New DocumentInfo(id, stored, session)
        End Function

    End Class

    Public Class EntryInfo
        Implements IDisposable

        Public ReadOnly Property EntryType As EntryType

        Friend Sub New(ByVal type As EntryType)
            EntryType = type
        End Sub

        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class DocumentInfo
        Inherits EntryInfo

        Private ReadOnly _id As Integer
        Private ReadOnly _stored As StoredDocument
        Private ReadOnly _session As Session

        Friend Sub New(ByVal id As Integer, ByVal stored As StoredDocument, ByVal session As Session)
            MyBase.New(EntryType.Document)
            _id = id
            _stored = stored
            _session = session
        End Sub

        Public ReadOnly Property IsElectronicDocument As Boolean
            Get
                Return _stored.HasElectronicFile
            End Get
        End Property

        Public ReadOnly Property Extension As String
            Get
                Return _stored.Extension
            End Get
        End Property

        Public ReadOnly Property ElecDocumentSize As Long
            Get
                Return _stored.Size
            End Get
        End Property

        Public Sub Lock(ByVal type As LockType)
            If _stored.LockedBy IsNot Nothing AndAlso _stored.LockedBy IsNot Me Then
                Throw New InvalidOperationException("Entry " & _id & " is locked.")
            End If
            _stored.LockedBy = Me
        End Sub

        Public Sub Unlock()
            If _stored.LockedBy Is Me Then _stored.LockedBy = Nothing
        End Sub

        ''' <summary>
        ''' Moves the electronic file into the recycle bin; the document must be locked first.
        ''' </summary>
        Public Sub DeleteEdoc()
            If _stored.LockedBy IsNot Me Then Throw New InvalidOperationException("Entry " & _id & " must be locked to delete its electronic file.")
            _session.Repository.RecycleBin.Add(New RecycleBinListingRow(_id, RecycleBinObjectType.Document, _session.Repository))
            _stored.HasElectronicFile = False
            _stored.Extension = ""
            _stored.Size = 0
        End Sub

        Public Overrides Sub Dispose()
            Unlock()
        End Sub

    End Class

    Public NotInheritable Class RecycleBin

        ''' <summary>
        ''' The recycle bin's rows for this entry id, in the order of the one column and direction
        ''' offered here: ascending delete time.
        ''' </summary>
        Public Shared Function GetListing(ByVal entryId As Integer, ByVal column As RecycleBinColumn, ByVal direction As SortDirection, ByVal session As Session) As RecycleBinListing
            Return New RecycleBinListing(session.Repository.RecycleBin.Where(Function(row) row.EntryId = entryId).ToList())
        End Function

    End Class

    Public Class RecycleBinListing
        Inherits ObjectModel.ReadOnlyCollection(Of RecycleBinListingRow)

        Friend Sub New(ByVal rows As IList(Of RecycleBinListingRow))
            MyBase.New(rows)
        End Sub

    End Class

    Public Class RecycleBinListingRow

        Private ReadOnly _repository As Repository

        Public ReadOnly Property EntryId As Integer
        Public ReadOnly Property ObjectType As RecycleBinObjectType

        Friend Sub New(ByVal entryId As Integer, ByVal objectType As RecycleBinObjectType, ByVal repository As Repository)
            Me.EntryId = entryId
            Me.ObjectType = objectType
            _repository = repository
        End Sub

        ''' <summary>
        ''' Removes the row from the recycle bin for good.
        ''' </summary>
        Public Sub Purge()
            _repository.RecycleBin.Remove(Me)
        End Sub

    End Class

End Namespace
