''' <summary>
''' The game chooser: the games grouped by kind. After OK, GameName and GameType name the chosen
''' game as UDataView expects them.
''' </summary>
Public Class FormNewGame

#Region "Properties"

    Private _gameName As String = String.Empty
    Private _gameType As String = String.Empty

    Public ReadOnly Property GameName() As String
        Get
            Return _gameName
        End Get
    End Property

    ''' <summary>
    ''' "classic", "vocab" or "math".
    ''' </summary>
    Public ReadOnly Property GameType() As String
        Get
            Return _gameType
        End Get
    End Property

#End Region

#Region "Form Methods"

    Private Sub FormNewGame_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Font = FormWorkspace.Font

        ' The names are those VocabularyGame.AcquireData and UDataView.AddGameGenerator match.
        AddGames("Classic Bingo", "classic", New String() {"Classic Bingo"})
        AddGames("Vocabulary Lists", "vocab", New String() {"Antonyms", "Countries and Capitals", _
            "Dolch Sight Words", "French - English", "Literary Terms", "Past Tense", "Periodic Table", _
            "Phonetic Alphabet", "Plurals", "Rhyming Words", "States and Capitals", "Synonyms"})
        AddGames("Math Games", "math", New String() {"Basic Addition", "Basic Subtraction", _
            "Basic Multiplication", "Basic Division", "Advanced Addition", "Advanced Subtraction", _
            "Advanced Multiplication", "Advanced Division", "Quick Facts", "Expanded Notation", _
            "Fractions and Decimals", "Roman Numerals", "Telling Time"})
        TreeViewGames.ExpandAll()
        TreeViewGames.SelectedNode = TreeViewGames.Nodes(0).Nodes(0)
        TreeViewGames.Nodes(0).EnsureVisible()
    End Sub

    ''' <summary>
    ''' Adds a group node for the kind, with a node for each game whose Tag is the kind.
    ''' </summary>
    Private Sub AddGames(ByVal groupText As String, ByVal gameType As String, ByVal gameNames() As String)
        Dim groupNode As TreeNode = TreeViewGames.Nodes.Add(groupText)
        For Each gameName As String In gameNames
            groupNode.Nodes.Add(gameName).Tag = gameType
        Next
    End Sub

    ''' <summary>
    ''' Only a game, not a group, can be chosen.
    ''' </summary>
    Private Sub TreeViewGames_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeViewGames.AfterSelect
        ButtonOk.Enabled = e.Node.Tag IsNot Nothing
        If e.Node.Tag IsNot Nothing Then
            _gameName = e.Node.Text
            _gameType = CStr(e.Node.Tag)
        End If
    End Sub

    Private Sub TreeViewGames_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeViewGames.NodeMouseDoubleClick
        If e.Node.Tag IsNot Nothing Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

#End Region

End Class
