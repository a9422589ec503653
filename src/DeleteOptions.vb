''' <summary>
''' Holds the settings that choose which files a delete acts on: all files or selected ones, an
''' optional size filter, an optional extension filter, and whether entries are purged. Every member
''' is a plain read/write property over a private field with a default, with no validation or links
''' between members. The public parameterless constructor and public read/write properties let
''' XmlSerializer and ObjectSerializer.Deserialize(Of T) rebuild an instance.
''' </summary>
<Serializable()>
Public Class DeleteOptions

    ''' <summary>
    ''' Left empty because the field initializers already set every default.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' By default all files are chosen and both filters are off; setting SelectedFiles does not
    ''' clear AllFiles, so callers keep the two flags consistent.
    ''' </summary>
    Private _allFiles As Boolean = True
    Private _selectedFiles As Boolean = False
    Private _fileSizeOption As Boolean = False
    Private _extensionOption As Boolean = False
    ''' <summary>
    ''' Stored as free text exactly as given, with no mapping to a comparison operator.
    ''' </summary>
    Private _moderator As String = "greater than"
    ''' <summary>
    ''' A bare number whose unit is given separately by FileSizeText.
    ''' </summary>
    Private _fileSize As Integer = 0
    Private _fileSizeText As String = "byte(s)"
    ''' <summary>
    ''' Starts as an empty list, not Nothing, but the setter accepts Nothing, after which the getter
    ''' returns Nothing.
    ''' </summary>
    Private _extensionList As List(Of String) = New List(Of String)
    Private _purgeEntries As Boolean = False

    Public Property AllFiles As Boolean
        Get
            Return _allFiles
        End Get
        Set(ByVal value As Boolean)
            _allFiles = value
        End Set
    End Property

    Public Property SelectedFiles As Boolean
        Get
            Return _selectedFiles
        End Get
        Set(ByVal value As Boolean)
            _selectedFiles = value
        End Set
    End Property

    Public Property FileSizeOption As Boolean
        Get
            Return _fileSizeOption
        End Get
        Set(ByVal value As Boolean)
            _fileSizeOption = value
        End Set
    End Property

    Public Property ExtensionOption As Boolean
        Get
            Return _extensionOption
        End Get
        Set(ByVal value As Boolean)
            _extensionOption = value
        End Set
    End Property

    Public Property SizeModerator As String
        Get
            Return _moderator
        End Get
        Set(ByVal value As String)
            _moderator = value
        End Set
    End Property

    Public Property FileSize As Integer
        Get
            Return _fileSize
        End Get
        Set(ByVal value As Integer)
            _fileSize = value
        End Set
    End Property

    Public Property FileSizeText As String
        Get
            Return _fileSizeText
        End Get
        Set(ByVal value As String)
            _fileSizeText = value
        End Set
    End Property

    Public Property ExtensionList As List(Of String)
        Get
            Return _extensionList
        End Get
        Set(ByVal value As List(Of String))
            _extensionList = value
        End Set
    End Property

    Public Property PurgeEntries As Boolean
        Get
            Return _purgeEntries
        End Get
        Set(ByVal value As Boolean)
            _purgeEntries = value
        End Set
    End Property
End Class
