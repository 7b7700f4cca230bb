' Event argument classes that carry values from the code raising an event to its handlers:
' generate options (whether there is a free cell, its text, and whether answers are shown), a
' selected view index, an edited property's id and name, and printer settings. Each class except
' MyEventArgs takes all its values through its constructor and keeps them in properties that stay
' writable afterwards.
Imports System.Drawing.Printing

Namespace EventArguments
''' <summary>
''' Carries no data; its only member is the empty constructor.
''' </summary>
Public Class MyEventArgs
    Inherits EventArgs

    Public Sub New()
    End Sub
End Class

''' <summary>
''' Event arguments class for the generate event.
''' </summary>
Public Class GenerateEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' whether free cell is enabled
    ''' </summary>
    Private _freeCell As Boolean
    Public Property FreeCell() As Boolean
        Get
            Return _freeCell
        End Get
        Set(ByVal value As Boolean)
            _freeCell = value
        End Set
    End Property

    ''' <summary>
    ''' the free cell text
    ''' </summary>
    Private _freeCellText As String
    Public Property FreeCellText() As String
        Get
            Return _freeCellText
        End Get
        Set(ByVal value As String)
            _freeCellText = value
        End Set
    End Property

    ''' <summary>
    ''' show answers
    ''' </summary>
    Private _showAnswers As Boolean
    Public Property ShowAnswers() As Boolean
        Get
            Return _showAnswers
        End Get
        Set(ByVal value As Boolean)
            _showAnswers = value
        End Set
    End Property

    ''' <summary>
    ''' constructor
    ''' </summary>
    Public Sub New(ByVal freeCell As Boolean, ByVal freeCellText As String, ByVal showAnswers As Boolean)
        ' The parameters share the property names, and Visual Basic ignores case, so Me is needed
        ' to reach the properties; without it each line would assign a parameter to itself.
        Me.FreeCell = freeCell
        Me.FreeCellText = freeCellText
        Me.ShowAnswers = showAnswers
    End Sub
End Class

Public Class ViewChangedEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' the index of the selected view
    ''' </summary>
    Private _viewIndex As Integer
    Public Property ViewIndex() As Integer
        Get
            Return _viewIndex
        End Get
        Set(ByVal value As Integer)
            _viewIndex = value
        End Set
    End Property

    Public Sub New(ByVal viewIndex As Integer)
        ' Me is required for the same reason: the viewIndex parameter would otherwise hide the
        ' ViewIndex property.
        Me.ViewIndex = viewIndex
    End Sub
End Class

Public Class EditEventArgs
    Inherits EventArgs

    Private _propertyId As ZallaLor.RalraBex.Enumerations.PropertyIdEnumeration
    Public Property PropertyId() As ZallaLor.RalraBex.Enumerations.PropertyIdEnumeration
        Get
            Return _propertyId
        End Get
        Set(ByVal value As ZallaLor.RalraBex.Enumerations.PropertyIdEnumeration)
            _propertyId = value
        End Set
    End Property

    ''' <summary>
    ''' Starts empty so that PropertyName is not Nothing before a value is set, but the constructor
    ''' overwrites it with whatever is passed, Nothing included.
    ''' </summary>
    Private _propertyName As String = String.Empty
    Public Property PropertyName() As String
        Get
            Return _propertyName
        End Get
        Set(ByVal value As String)
            _propertyName = value
        End Set
    End Property

    Public Sub New(ByVal propertyId As ZallaLor.RalraBex.Enumerations.PropertyIdEnumeration, ByVal propertyName As String)
        Me.PropertyId = propertyId
        Me.PropertyName = propertyName
    End Sub
End Class

''' <summary>
''' printer setting event arguments class
''' </summary>
Public Class PrinterChangeEventArgs
    Inherits EventArgs

    Private _printerSettings As PrinterSettings
    Public Property PrinterSettings() As PrinterSettings
        Get
            Return _printerSettings
        End Get
        Set(ByVal value As PrinterSettings)
            _printerSettings = value
        End Set
    End Property

    Public Sub New(ByVal printerSettings As PrinterSettings)
        ' Writes the field directly instead of going through the property; the result is the same
        ' because the setter only stores the value.
        Me._printerSettings = printerSettings
    End Sub
End Class
End Namespace
