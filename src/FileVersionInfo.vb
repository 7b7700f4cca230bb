''' <summary>
''' Holds the version fields read from a game file. Any part whose element is absent keeps its
''' default: an empty string or zero.
''' </summary>
Public Class FileVersionInfo
   ''' <summary>
   ''' Starts as empty rather than Nothing, so the Contains call in IsCompatibleDocumentFile works
   ''' when the element is missing.
   ''' </summary>
   Private _applicationName As String = String.Empty
   ''' <summary>
   ''' gets or sets the application name
   ''' </summary>
   Public Property ApplicationName() As String
      Get
         Return _applicationName
      End Get
      Set(ByVal Value As String)
         _applicationName = Value
      End Set
   End Property

   ''' <summary>
   ''' the major version of the application
   ''' </summary>
   Private _majorVersion As Integer
   Public Property MajorVersion() As Integer
      Get
         Return _majorVersion
      End Get
      Set(ByVal value As Integer)
         _majorVersion = value
      End Set
   End Property

   ''' <summary>
   ''' the minor version of the application
   ''' </summary>
   Private _minorVersion As Integer
   Public Property MinorVersion() As Integer
      Get
         Return _minorVersion
      End Get
      Set(ByVal value As Integer)
         _minorVersion = value
      End Set
   End Property

   ''' <summary>
   ''' the build version of the application
   ''' </summary>
   Private _buildVersion As Integer
   Public Property BuildVersion() As Integer
      Get
         Return _buildVersion
      End Get
      Set(ByVal value As Integer)
         _buildVersion = value
      End Set
   End Property

   ''' <summary>
   ''' the revision version of the application
   ''' </summary>
   Private _revisionVersion As Integer
   Public Property RevisionVersion() As Integer
      Get
         Return _revisionVersion
      End Get
      Set(ByVal value As Integer)
         _revisionVersion = value
      End Set
   End Property

   ''' <summary>
   ''' the string version of the application
   ''' </summary>
   Private _version As String = String.Empty
   ''' <summary>
   ''' May hold any text. IsCompatibleDocumentFile reads only its first character as the major
   ''' version and prefers it over MajorVersion.
   ''' </summary>
   Public Property Version() As String
      Get
         Return _version
      End Get
      Set(ByVal value As String)
         _version = value
      End Set
   End Property
End Class
