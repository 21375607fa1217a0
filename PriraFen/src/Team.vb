''' <summary>
''' Holds a named team of eight player slots, read by position or looked up by player name, with
''' Players exposing the backing array itself. When assigning a slot, another slot holding the same
''' player (per Player.SamePlayer) supplies its object. A clear, a reuse or a different name marks
''' the team dirty, raises TeamChanged and calls SaveTeam; re-assigning the player already there
''' changes nothing. _LoadPlayer fills a slot the same way, else loads through LoadCharacter,
''' leaving the slot empty if that throws, and never marks dirty or saves. Names pass through
''' FileNameReplaceInvalidChar; new teams take Database.NextTeamName.
''' </summary>
Public Class Team

#Region " Member "
   Private _sName As String
   Private _sNote As String
   Private _oPlayer(NUMBER_PLAYER_PER_TEAM - 1) As Player
   Private _bDirty As Boolean = False
   Private Const NUMBER_PLAYER_PER_TEAM As Integer = 8
#End Region

#Region " Constructor "
   Public Sub New()
      _sName = Database.NextTeamName()
   End Sub
#End Region

#Region "Read property"

   Public Property Name() As String
      Get
         Return _sName
      End Get
      Set(ByVal value As String)
         _sName = FileNameReplaceInvalidChar(value)
      End Set
   End Property

   Public Property Note() As String
      Get
         Return _sNote
      End Get
      Set(ByVal value As String)
         _sNote = value
      End Set
   End Property

   Default Public ReadOnly Property Player(ByVal vsPlayerName As String) As Player
      Get
         For Each oPlayer As Player In _oPlayer
            If oPlayer IsNot Nothing AndAlso oPlayer.Name = vsPlayerName Then Return oPlayer
         Next
         Return Nothing
      End Get
   End Property


   Default Public Property Player(ByVal viPlayerNumber As Integer) As Player
      Get
         Return _oPlayer(viPlayerNumber)
      End Get
      Set(ByVal value As Player)
         Dim bChanged As Boolean
         If value Is Nothing Then
            If _oPlayer(viPlayerNumber) IsNot Nothing Then
               _oPlayer(viPlayerNumber) = value
               bChanged = True
            End If
         Else
            For i As Integer = 0 To NUMBER_PLAYER_PER_TEAM - 1
               If i <> viPlayerNumber Then
                  If PriraFen.Player.SamePlayer(_oPlayer(i), value) Then
                     _oPlayer(viPlayerNumber) = _oPlayer(i)
                     bChanged = True
                  End If
               End If
            Next
            If _oPlayer(viPlayerNumber) Is Nothing OrElse
               _oPlayer(viPlayerNumber).Name <> value.Name Then

               _oPlayer(viPlayerNumber) = value
               bChanged = True
            End If
         End If

         If bChanged Then
            Dirty = True
            SaveTeam(Me)
         End If
      End Set
   End Property

   ReadOnly Property Players() As Player()
      Get
         Return _oPlayer
      End Get
   End Property

#End Region

   Protected Friend Sub _LoadPlayer(ByVal index As Integer, ByVal vsCharacterName As String)
      For i As Integer = 0 To NUMBER_PLAYER_PER_TEAM - 1
         If i <> index Then
            If PriraFen.Player.SamePlayer(_oPlayer(i), vsCharacterName) Then
               _oPlayer(index) = _oPlayer(i)
               Return
            End If
         End If
      Next
      Try
         _oPlayer(index) = LoadCharacter(vsCharacterName)
      Catch ex As Exception
         _oPlayer(index) = Nothing
      End Try
   End Sub

#Region "Dirty flag"

   Public Event TeamChanged(ByVal source As Object, ByVal e As EventArgs)

   Public Property Dirty() As Boolean
      Get
         Return _bDirty
      End Get
      Set(ByVal value As Boolean)
         _bDirty = value
         If value Then RaiseEvent TeamChanged(Me, Nothing)
      End Set
   End Property
#End Region

End Class
