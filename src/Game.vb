' Base for games: it holds the settings every game shares and offers overridable data, grid and
' XML hooks. By default these hooks do nothing, return an empty GameDataCollection or hand the
' writer back. Subclasses set HasOptions and OptionsFileName in their constructors and report
' HasDuplicates after generating data.
Imports ZallaLor.RalraBex.Enumerations
Imports VisualHint.SmartPropertyGrid
Imports VisualHint.SmartPropertyGrid.PropertyGrid

Public Class Game

#Region "Backing fields"

  Private _hasOptions As Boolean
  Private _name As String = String.Empty
  Private _canPrintForLimited As Boolean = True
  Private _optionsFileName As String = String.Empty
  Private _gameOptionsExpansion As OptionsExpansion = New OptionsExpansion
  ''' <summary>
  ''' Set by subclasses after generating data, True when some items could not be made unique.
  ''' </summary>
  Private _hasDuplicates As Boolean

#End Region

#Region "Public properties"

  Public Property HasOptions() As Boolean
    Get
      Return _hasOptions
    End Get
    Set(ByVal Value As Boolean)
      _hasOptions = Value
    End Set
  End Property

  Public Property Name() As String
    Get
      Return _name
    End Get
    Set(ByVal Value As String)
      _name = Value
    End Set
  End Property

  Public Property CanPrintForLimited() As Boolean
    Get
      Return _canPrintForLimited
    End Get
    Set(ByVal Value As Boolean)
      _canPrintForLimited = Value
    End Set
  End Property

  Public Property OptionsFileName() As String
    Get
      Return _optionsFileName
    End Get
    Set(ByVal Value As String)
      _optionsFileName = Value
    End Set
  End Property

  Public Property GameOptionsExpansion() As OptionsExpansion
    Get
      Return _gameOptionsExpansion
    End Get
    Set(ByVal Value As OptionsExpansion)
      _gameOptionsExpansion = Value
    End Set
  End Property

  Public Property HasDuplicates() As Boolean
    Get
      Return _hasDuplicates
    End Get
    Set(ByVal value As Boolean)
      _hasDuplicates = value
    End Set
  End Property

#End Region

  ' Data functions
  Public Overridable Function AcquireData(ByVal gameName As String, ByVal activeItems As Integer) As GameDataCollection
    ' Default return value for base class
    Return New GameDataCollection
  End Function

  ''' <summary>
  ''' Both AcquireData overloads return a new empty collection unless a subclass overrides them.
  ''' </summary>
  Public Overridable Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

    ' Default return value for base class
    Return New GameDataCollection
  End Function

  Public Overridable Sub GetProperties(ByVal propGrid As PropertyGrid)
  End Sub

  ''' <summary>
  ''' Returns the writer untouched, so a game that writes nothing still fits callers that chain the
  ''' returned writer.
  ''' </summary>
  Public Overridable Function WriteProperties(ByVal writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
    Return writer
  End Function

  Public Overridable Sub ReadProperties(ByVal iterator As Xml.XPath.XPathNodeIterator)

  End Sub

End Class
