' Keeps the application's current place, team, account, player, skill, dragged skill, item, tab,
' mode and language pack in shared fields, and announces changes through shared events so forms
' can react without holding references to each other. Some setters compare the new value with the
' stored one before acting. Player, Mode and ChangeLang also write through Database before raising
' their event. CurrentLanguagePack returns Nothing until LoadLang has run, and the lock handlers
' read Account, so an account must be set before they fire.
Imports System.Reflection
Imports PriraFen
Imports System.Windows.Forms
Public Class Current
    Public Shared Event LanguageChanged(ByVal source As Object, ByVal e As System.EventArgs)
    Public Shared Event OnSkillMouseDown(ByVal e As MouseEventArgs)
    Public Shared Event CurrentPlayerChanged(ByVal voPlayerOld As Player, ByVal voPlayerNew As Player)
    Public Shared Event SearchSkill(ByVal vsSearch As String)
    Public Shared Event OnSkillMouseUp(ByVal e As MouseEventArgs)
    Public Shared Event TabUnloading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
    Public Shared Event CurrentSkillChanged(ByVal voSkillOld As Skill, ByVal voSkillNew As Skill)
	Public Shared Event CurrentAccountChanged(ByVal voAccountOld As Account, ByVal voAccountNew As Account)
    Public Shared Event TabLoading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
    Public Shared Event CurrentPlaceChanged(ByVal voPlaceOld As Place, ByVal voPlaceNew As Place)
    Public Shared Event CurrentSkillSelectedChanged(ByVal vsImgName As String)
    Public Shared Event CurrentTeamChanged(ByVal voTeamOld As Team, ByVal voTeamNew As Team)
    Public Shared Event CurrentModeChanged(ByVal viModeOld As AppMode, ByVal viModeNew As AppMode)

    Private Shared _oPlace As Place
    Private Shared _oTeam As Team
    Private Shared _oAccount As Account
    Private Shared _oPlayer As Player
    Private Shared _iTabCurrent As Tabs
    Private Shared _iModeCurrent As AppMode
    Private Shared _oSkill, _oSkillDrag As Skill
    Private Shared _oItem As Equipment

    Private Shared _oPack As LanguagePack

    ''' <summary>
    ''' The private constructor stops instances from being created, so all state lives in the shared
    ''' fields.
    ''' </summary>
    Private Sub New()
    End Sub
 
    Public Shared Function Version() As String
        With Assembly.GetExecutingAssembly().GetName().Version
            Return .Major & "." & .Minor & "." & .Build & "." & .Revision
        End With
    End Function
    Public Shared Property Place() As Place
        Set(ByVal Value As Place)
            Dim oOld As Place = _oPlace
            _oPlace = Value
            ' This event is raised on every assignment, even when the same place is assigned
            ' again.
            RaiseEvent CurrentPlaceChanged(oOld, Value)
        End Set
        Get
            Return _oPlace
        End Get
    End Property
    Public Shared Overloads Property Team(Optional ByVal vbDontRaiseEvent As Boolean = False) As Team
        Set(ByVal Value As Team)
            ' Nothing always passes this guard, so clearing the team raises the event even when it
            ' is already Nothing, while a team equal to the stored one is ignored. Passing True
            ' for the optional argument updates the field without raising the event.
            If Value Is Nothing OrElse Not Value.Equals(_oTeam) Then
                Dim oOld As Team = _oTeam
                _oTeam = Value
                If Not vbDontRaiseEvent Then
                    RaiseEvent CurrentTeamChanged(oOld, Value)
                End If
            End If
        End Set
        Get
            Return _oTeam
        End Get
    End Property
    Public Shared Overloads Property Account(Optional ByVal vbDontRaiseEvent As Boolean = False) As Account
		 Set(ByVal Value As Account)
            ' Follows the same guard and silent-update rules as Team.
            If Value Is Nothing OrElse Not Value.Equals(_oAccount) Then
                Dim oOld As Account = _oAccount
				_oAccount = Value
				If Not vbDontRaiseEvent Then RaiseEvent CurrentAccountChanged(oOld, Value)
			End If
		End Set
		Get
			Return _oAccount
		End Get
	End Property

    Public Shared Property Skill() As Skill
		Set(ByVal Value As Skill)
            Dim oOld As Skill = _oSkill
			_oSkill = Value
			' This event is raised unconditionally, with no equality check.
			RaiseEvent CurrentSkillChanged(oOld, Value)
		End Set
		Get
			Return _oSkill
		End Get
	End Property
	Public Shared Property Item() As Equipment
		Set(ByVal Value As Equipment)
			' Item and SkillDrag are plain storage and raise no event.
			_oItem = Value
		End Set
		Get
			Return _oItem
		End Get
	End Property
	

    Public Shared Property SkillDrag() As Skill
        Set(ByVal Value As Skill)
            _oSkillDrag = Value
        End Set
        Get
            Return _oSkillDrag
        End Get
    End Property
	
    Public Shared Property Player() As Player
        Set(ByVal Value As Player)
            ' Nothing is rejected, so this setter can never clear the player. The outgoing player
            ' is saved through Database before listeners are told about the change.
            If Not Value Is Nothing AndAlso Not Value.Equals(_oPlayer) Then
                Dim oOld As Player = _oPlayer
                _oPlayer = Value
                If Not oOld Is Nothing Then Database.SaveCharacter(oOld)
                RaiseEvent CurrentPlayerChanged(oOld, Value)
            End If
        End Set
        Get
            Return _oPlayer
        End Get
    End Property
    Public Shared Property Tab() As Tabs
        Set(ByVal Value As Tabs)
            ' Both events receive the outgoing tab while the field still holds it, and the field
            ' is updated only after the handlers return. A handler that reads Tab therefore sees
            ' the old value. Both events fire even when the same tab is reassigned.
            RaiseEvent TabUnloading(_iTabCurrent, Value)
            RaiseEvent TabLoading(_iTabCurrent, Value)
            _iTabCurrent = Value
        End Set
        Get
            Return _iTabCurrent
        End Get
    End Property
    Public Shared Property Mode() As AppMode
        Set(ByVal Value As AppMode)
            Dim iOld As AppMode = _iModeCurrent
            ' An unchanged mode skips everything. The config is saved only when its stored mode
            ' differs, so applying the mode already held in the config does not save it again.
            If Not Value = _iModeCurrent Then
                _iModeCurrent = Value
                If Database.CurrentConfig.Mode <> Value Then
                    Database.CurrentConfig.Mode = Value
                    Database.SaveConfig()
                End If
                RaiseEvent CurrentModeChanged(iOld, Value)
            End If
        End Set
        Get
            Return _iModeCurrent
        End Get
    End Property

    Public Shared Sub UnlockSkill(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Finds the control that opened the context menu. For a PictureBox the skill code comes
        ' from its Tag; for any other control it comes from the current Skill.
        If CType(CType(sender, MenuItem).Parent, ContextMenu).SourceControl.GetType Is GetType(PictureBox) Then
            Account.IsSkillLock(CType(CType(CType(sender, MenuItem).Parent, ContextMenu).SourceControl, PictureBox).Tag.ToString) = False
        Else
            Account.IsSkillLock(Skill.Code) = False
        End If
    End Sub
    Public Shared Sub LockSkill(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Mirrors UnlockSkill but sets the lock to True.
        If CType(CType(sender, MenuItem).Parent, ContextMenu).SourceControl.GetType Is GetType(PictureBox) Then
            Account.IsSkillLock(CType(CType(CType(sender, MenuItem).Parent, ContextMenu).SourceControl, PictureBox).Tag.ToString) = True
        Else
            Account.IsSkillLock(Skill.Code) = True
        End If
    End Sub
    ''' <summary>
    ''' These public raisers let other classes fire the events, because Visual Basic allows
    ''' RaiseEvent only inside the declaring class.
    ''' </summary>
    Public Shared Sub RaiseOnSkillMouseUp(ByVal e As MouseEventArgs)
        RaiseEvent OnSkillMouseUp(e)
    End Sub
	Public Shared Sub RaiseOnSkillMouseDown(ByVal e As MouseEventArgs)
		RaiseEvent OnSkillMouseDown(e)
	End Sub
    Public Shared Sub RaiseSearchSkill(ByVal vsSearch As String)
        RaiseEvent SearchSkill(vsSearch)
    End Sub

    Public Shared Sub ChangeLang(ByVal vsNewLang As String)
        ' Only a different language is saved, reloaded and announced. The event carries Nothing
        ' for both sender and arguments.
        If Database.CurrentConfig.Language <> vsNewLang Then
            Database.CurrentConfig.Language = vsNewLang
            Database.SaveConfig()
            LoadLang()
            RaiseEvent LanguageChanged(Nothing, Nothing)
        End If
    End Sub
    Public Shared Sub LoadLang()
        ' The pack loaded with False is assigned first, so _oPack is set even if loading with True
        ' throws. That exception is swallowed, and the first pack stays in place.
        _oPack = Database.LanguagePackLoad(False)
        Try
            If Database.CurrentConfig.Language <> String.Empty Then
                _oPack = Database.LanguagePackLoad(True)
            End If
        Catch ex As Exception
        End Try
        ' Images are restored first. Then each .jpg in lang\<code>\images\ under the startup
        ' folder replaces the image keyed by GetFileNameCode. A missing folder or an IO error
        ' leaves the restored images as they are.
        ImageManager.RestoreImages()
        Dim oDirLang As New System.IO.DirectoryInfo(Application.StartupPath & "\lang\" & _oPack.CodeTruncated & "\images\")
        Try
            If oDirLang.Exists Then
                For Each oFile As System.IO.FileInfo In oDirLang.GetFiles("*.jpg")
                    ImageManager.ReplaceImage(ImageManager.GetFileNameCode(oFile), oFile.FullName)
                Next
            End If
        Catch ex As Exception
        End Try

        ' Descriptions are loaded only after the final pack and images are in place.
        Database.LoadDescription()
    End Sub
    Public Shared Function CurrentLanguagePack() As LanguagePack
        ' Returns Nothing until LoadLang has run.
        Return _oPack
    End Function
End Class
