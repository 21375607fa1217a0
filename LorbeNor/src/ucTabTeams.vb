' Shows eight mini player cards for the current team, and only while the Account tab is open in
' team mode. On load, the control subscribes to the tab loading and unloading events of Current.
' Those handlers attach and detach the team events and the per-card events in matched pairs.
' Binding gives each card a fixed index and calls its BindPlayer, and this repeats whenever the
' current team is replaced or reports a change. Each handler catches and logs its own exceptions,
' so a failure leaves the control in whatever state it had reached.
Option Strict Off
Option Explicit On

Imports PriraFen

Public Class ucTabTeams

   Public Sub New()
      MyBase.New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call

   End Sub

   ''' <summary>
   ''' Tab handlers are attached once here and never removed in this class, so they stay live for
   ''' the control's lifetime, while the team handlers come and go with the tab.
   ''' </summary>
   Private Sub ucTabTeams_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Try
         AddHandler Current.TabLoading, AddressOf _TabLoading
         AddHandler Current.TabUnloading, AddressOf _TabUnloading

         _BindResources()
      Catch ex As Exception
         LogError("ucTabTeams_Load", ex)
      End Try
   End Sub

   ''' <summary>
   ''' The control starts hidden, and only _TabLoading makes it visible.
   ''' </summary>
   Private Sub _BindResources()
      Try
         SetFormBaseColor(Me.Controls)
         Me.BackColor = BackColorBox
         Me.Visible = False
      Catch ex As Exception
         LogError("_BindResources", ex)
      End Try
   End Sub

   ''' <summary>
   ''' Card N gets index N-1, for example oucMiniPlayer8 gets 7, and each BindPlayer runs after its
   ''' index is set. A throw from one card skips binding of all later cards.
   ''' </summary>
   Private Sub _BindMiniPlayer()
      Try
         oucMiniPlayer1.PlayerIndex = 0
         oucMiniPlayer1.BindPlayer()
         oucMiniPlayer2.PlayerIndex = 1
         oucMiniPlayer2.BindPlayer()
         oucMiniPlayer3.PlayerIndex = 2
         oucMiniPlayer3.BindPlayer()
         oucMiniPlayer4.PlayerIndex = 3
         oucMiniPlayer4.BindPlayer()
         oucMiniPlayer5.PlayerIndex = 4
         oucMiniPlayer5.BindPlayer()
         oucMiniPlayer6.PlayerIndex = 5
         oucMiniPlayer6.BindPlayer()
         oucMiniPlayer7.PlayerIndex = 6
         oucMiniPlayer7.BindPlayer()
         oucMiniPlayer8.PlayerIndex = 7
         oucMiniPlayer8.BindPlayer()
      Catch ex As Exception
         LogError("_BindMiniPlayer", ex)
      End Try
   End Sub

   ''' <summary>
   ''' This must be paired with _UnregisterEvents. Both act on Current.Team(False) as it is at call
   ''' time, which stays consistent because _CurrentTeamChanged moves the subscription to each new
   ''' team.
   ''' </summary>
   Private Sub _RegisterEvents()
      Try
         AddHandler Current.CurrentTeamChanged, AddressOf Me._CurrentTeamChanged
         AddHandler Current.Team(False).TeamChanged, AddressOf Me._TeamChanged
         oucMiniPlayer1.RegisterEvents()
         oucMiniPlayer2.RegisterEvents()
         oucMiniPlayer3.RegisterEvents()
         oucMiniPlayer4.RegisterEvents()
         oucMiniPlayer5.RegisterEvents()
         oucMiniPlayer6.RegisterEvents()
         oucMiniPlayer7.RegisterEvents()
         oucMiniPlayer8.RegisterEvents()
      Catch ex As Exception
         LogError("_RegisterEvents", ex)
      End Try
   End Sub

   Private Sub _UnregisterEvents()
      Try
         RemoveHandler Current.CurrentTeamChanged, AddressOf Me._CurrentTeamChanged
         RemoveHandler Current.Team(False).TeamChanged, AddressOf Me._TeamChanged
         oucMiniPlayer1.UnregisterEvents()
         oucMiniPlayer2.UnregisterEvents()
         oucMiniPlayer3.UnregisterEvents()
         oucMiniPlayer4.UnregisterEvents()
         oucMiniPlayer5.UnregisterEvents()
         oucMiniPlayer6.UnregisterEvents()
         oucMiniPlayer7.UnregisterEvents()
         oucMiniPlayer8.UnregisterEvents()
      Catch ex As Exception
         LogError("_UnregisterEvents", ex)
      End Try
   End Sub

   Private Sub _TabLoading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
      Try
         ' Cards are wired up and shown only when the Account tab opens in team mode; on any
         ' other tab or mode the control stays hidden.
         If viTabNew = Tabs.Account AndAlso Current.Mode = AppMode.Teams Then
            Me._RegisterEvents()
            Me._BindMiniPlayer()
            Me.Visible = True
         End If
      Catch ex As Exception
         LogError("_TabLoading", ex)
      End Try
   End Sub

   ''' <summary>
   ''' The control hides on leaving Account whatever the mode, so the unregister calls also run when
   ''' _TabLoading skipped registration.
   ''' </summary>
   Private Sub _TabUnloading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
      Try
         If viTabOld = Tabs.Account Then
            Me._UnregisterEvents()
            Me.Visible = False
         End If
      Catch ex As Exception
         LogError("_TabUnloading", ex)
      End Try
   End Sub

   Private Sub _CurrentTeamChanged(ByVal voTeamOld As Team, ByVal voTeamNew As Team)
      Try
         ' Current.Team(False) now returns the new team, so subscribe to its TeamChanged to keep
         ' refreshing the cards when its members change; the old team no longer rebinds them.
         If Not voTeamOld Is Nothing Then RemoveHandler voTeamOld.TeamChanged, AddressOf Me._TeamChanged
         AddHandler Current.Team(False).TeamChanged, AddressOf Me._TeamChanged
         _BindMiniPlayer()
      Catch ex As Exception
         LogError("_CurrentTeamChanged", ex)
      End Try
   End Sub

   ''' <summary>
   ''' Any change reported by the subscribed team rebinds all eight cards.
   ''' </summary>
   Private Sub _TeamChanged(ByVal source As Object, ByVal e As System.EventArgs)
      Try
         _BindMiniPlayer()
      Catch ex As Exception
         LogError("_CurrentAccountChanged", ex)
      End Try
   End Sub
End Class
