' Builds a text export of one player, every player of the current account, or every player of the
' current team in a chosen markup style, and shows it in txtOutput for copying. On load, _Init
' copies the saved export options into the controls, and then the first report is built. After
' that, each option control's change handler calls _OptionChanged, which writes the controls back
' into Database.CurrentConfig, saves it and rebuilds the whole report. _GenerateReport picks the
' players and _GeneratePlayerReport writes each one. The Is* tests, _WriteNextLine,
' _WritePlayerAttribute and _WriteSkillAndDescription read the radio buttons again at each step to
' choose the markup.
Imports PriraFen

Public Class frmExport
	Inherits System.Windows.Forms.Form

#Region " Local members "

	''' <summary>
	''' Used as the footer link text in the Html style and inside the opening quote tag in the
	''' radPhpbb style.
	''' </summary>
	Private Const SLOGAN As String = "The tool for Guild War Freaks!"
	''' <summary>
	''' Stays False until _Init has copied the saved config into the controls, so change events
	''' raised while the controls are being set up neither save a half-loaded config nor rebuild the
	''' report early.
	''' </summary>
	Private _bInit As Boolean = False

#End Region

	Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.imgTopLeft.Image = ImageManager.GetImage("box_information_title")
		Me.imgTopCenter.BackgroundImage = ImageManager.GetImage("box_information_title_top")
		Me.imgTopRight.Image = ImageManager.GetImage("box_information_title_right")
		Me.imgLeft.BackgroundImage = ImageManager.GetImage("box_main_left")
        Me.imgRight.BackgroundImage = ImageManager.GetImage("box_information_right")
		Me.imgButtomLeft.Image = ImageManager.GetImage("box_main_c_bLeft")
        Me.imgBottom.BackgroundImage = ImageManager.GetImage("box_main_bot")
		Me.imgButtonRight.Image = ImageManager.GetImage("box_main_c_bRight")
		Me.imgTitle.Image = ImageManager.GetImage("title_export")
		' The box is sized to the image.
		Me.imgTitle.Width = Me.imgTitle.Image.Width
		Me.imgTitle.Height = Me.imgTitle.Image.Height

        [Global].SetFormBaseColor(Me.Controls)
        Me.BackColor = [Global].BackColorBox

		' _Init must run before _GenerateReport because the report reads the radio buttons and
		' check boxes that _Init sets from the config; in the other order the first report would
		' use the designer's default choices.
		Me.AutoScale = False
		Me._Init()
		Me._GenerateReport()
    End Sub

#Region " Events "

	Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		Me.Close() 
    End Sub

#End Region

#Region " Private functions "

	''' <summary>
	''' Each stored ExportStyle selects one radio button; a stored value not listed here leaves
	''' whatever selection the designer set.
	''' </summary>
	Private Sub _Init()
		Select Case Database.CurrentConfig.ExportStyle
			Case ConfigExportStyle.Html
				Me.radHtml.Select()
            Case ConfigExportStyle.phpBB
                Me.radPhpbb.Select()
			Case ConfigExportStyle.PlainText
				Me.radPlainText.Select()
			Case ConfigExportStyle.vBCode
				Me.radvBcode.Select()
			Case ConfigExportStyle.VNBoard
				Me.radVNBoard.Select()
			Case ConfigExportStyle.vBCodeNoColor, ConfigExportStyle.NoColorPhpBb
				Me.radVbNoColor.Select()
            Case ConfigExportStyle.PunBB
                Me.radPunBB.Select()
            Case ConfigExportStyle.gwBBCode
                Me.radgwBBCode.Select()
		End Select
		Me.chkIncludeDescription.Checked = Database.CurrentConfig.IncludeSkillDescription
		Me.chkIncludeNotes.Checked = Database.CurrentConfig.IncludeNotes
		Me.chk2ndToolbar.Checked = Database.CurrentConfig.Export2ndToolbar
        Me.chkLinkSkill.Checked = Database.CurrentConfig.ExportLinkSkillName
        ' Only controls directly inside oGroupExportFormat whose exact type is LinkLabel are
        ' recoloured, since GetType() Is compares exact types. Setting both colours keeps a
        ' clicked link from changing colour.
        Dim oCtl As Control
        For Each oCtl In Me.oGroupExportFormat.Controls
            If oCtl.GetType() Is GetType(LinkLabel) Then
                Dim oLinkLabel As LinkLabel = CType(oCtl, LinkLabel)
                oLinkLabel.VisitedLinkColor = Color.White
                oLinkLabel.LinkColor = Color.White
            End If
        Next

		' Set last, so only changes made after loading reach the body of _OptionChanged.
		Me._bInit = True
	End Sub

	''' <summary>
	''' The first checked style button in this chain decides the stored style; if none is checked
	''' the stored style is left as it was. The check boxes are copied too, then the config is saved
	''' and the report rebuilt, so every change costs one save and one full rebuild. Switching
	''' between two radio buttons raises CheckedChanged on both, so this can run twice per switch.
	''' </summary>
	Private Sub _OptionChanged()
		If Me._bInit Then
			If Me.radHtml.Checked Then
				Database.CurrentConfig.ExportStyle = ConfigExportStyle.Html
			ElseIf Me.radPhpbb.Checked Then
				Database.CurrentConfig.ExportStyle = ConfigExportStyle.phpBB
			ElseIf Me.radPlainText.Checked Then
				Database.CurrentConfig.ExportStyle = ConfigExportStyle.PlainText
			ElseIf Me.radvBcode.Checked Then
				Database.CurrentConfig.ExportStyle = ConfigExportStyle.vBCode
			ElseIf Me.radVNBoard.Checked Then
				Database.CurrentConfig.ExportStyle = ConfigExportStyle.VNBoard
			ElseIf Me.radVbNoColor.Checked Then
				' Both no-color styles load into radVbNoColor, but only vBCodeNoColor is saved, so
				' a stored NoColorPhpBb becomes vBCodeNoColor on the next change.
				Database.CurrentConfig.ExportStyle = ConfigExportStyle.vBCodeNoColor
            ElseIf Me.radPunBB.Checked Then
                Database.CurrentConfig.ExportStyle = ConfigExportStyle.PunBB
            ElseIf Me.radgwBBCode.Checked Then
                Database.CurrentConfig.ExportStyle = ConfigExportStyle.gwBBCode
			End If
			Database.CurrentConfig.IncludeSkillDescription = Me.chkIncludeDescription.Checked
			Database.CurrentConfig.IncludeNotes = Me.chkIncludeNotes.Checked
            Database.CurrentConfig.Export2ndToolbar = Me.chk2ndToolbar.Checked
            Database.CurrentConfig.ExportLinkSkillName = Me.chkLinkSkill.Checked
			Database.SaveConfig()
			Me._GenerateReport()
		End If
	End Sub

	Private Function IsHtml() As Boolean
		Return Me.radHtml.Checked
    End Function

    Private Function IsPhpbb() As Boolean
        Return Me.radPhpbb.Checked
    End Function

	''' <summary>
	''' True for both radvBcode and radVbNoColor, so the two share italic, bold and link tags;
	''' colour tags are decided separately through IsColor, which leaves radVbNoColor out.
	''' </summary>
	Private Function IsvBCode() As Boolean
		If Not Me.radvBcode.Checked AndAlso Not Me.radVbNoColor.Checked Then
			Return False
		End If

		Return True
	End Function

	Private Function IsVNBoard() As Boolean
		Return Me.radVNBoard.Checked
    End Function

	''' <summary>
	''' True only for radvBcode or radPhpbb; in _WriteSkillAndDescription it is what gives radvBcode
	''' its skill colour tags.
	''' </summary>
	Private Function IsColor() As Boolean
        If Not Me.radvBcode.Checked AndAlso Not Me.radPhpbb.Checked Then
            Return False
        End If

        Return True
    End Function

    Private Function IsPunBB() As Boolean
        Return Me.radPunBB.Checked
    End Function

    Private Function ExportLink() As Boolean
        Return Me.chkLinkSkill.Checked 
    End Function

	''' <summary>
	''' Only Html and radPhpbb get a dark red player-name title; every other style gets an empty
	''' string, so the name is written bare. GetColorTitleEnd must test the same buttons in the same
	''' way so that each opened tag is closed.
	''' </summary>
	Private Function GetColorTitleStart() As String
		If Me.radHtml.Checked Then
			Return "<font color=""#800000"">"
        ElseIf Me.radPhpbb.Checked Then
            Return "[color=#800000]"
        End If

		Return ""
    End Function

	Private Function GetColorTitleEnd() As String
		If Me.radHtml.Checked Then
			Return "</font>"
        ElseIf Me.radPhpbb.Checked Then
            Return "[/color]"
        End If

		Return ""
    End Function

	''' <summary>
	''' Returns the text for one player in the current style. The radgwBBCode style takes its own
	''' branch and produces one build tag followed by the note. Every other style goes through the
	''' shared path: title, optional note, classes, level, attributes and skills, with the markup
	''' chosen at each step.
	''' </summary>
	Public Function _GeneratePlayerReport(ByVal voPlayer As Player) As String
		Dim oReport As New System.Text.StringBuilder()

        ' This branch ignores chkIncludeNotes, chk2ndToolbar and chkLinkSkill: the note is always
        ' appended and only the first toolbar is written. For example, classes N/Mo, player X, str
        ' 12 with 1 from items and one skill whose WebName is Foo-Bar give [build prof=N/Mo
        ' name="X" str=12+1][Foo Bar][/build], then a newline and the note.
        If Me.radgwBBCode.Checked Then
            '[build prof=N/Mo name="Name" str=12 sco=12 swo=0 hth=0 att=1 ddr=11 spl=0 allre=10 divre=12 cur=0 sm=0 mys=0 mem=0 hop=0 dom=0 inspspc=0 cmbat=0 sco=0 rej=0 plagmag=0+1 wildblows=0+1 motdef=0 bs=0]
            oReport.AppendFormat("[build prof={0}/{1} name=""{2}""", Database.PlayerClass(voPlayer.PrimaryClass).AbbreviatedGWBBCode, Database.PlayerClass(voPlayer.SecondaryClass).AbbreviatedGWBBCode, voPlayer.Name)

            Dim oPlayerAttribute As PlayerAttribute
            Dim iItemsBonus As Integer
            ' An attribute is written only when its base value is above 0, and the +n items bonus
            ' is appended only inside that check, so a bonus on an attribute with base 0 is not
            ' shown.
            For Each oPlayerAttribute In Database.PlayerClass(voPlayer.PrimaryClass).PlayerAttributes
                    If voPlayer.Attribute(oPlayerAttribute.Type) > 0 Then
                        oReport.AppendFormat(" {0}={1}", oPlayerAttribute.GWBBCode, voPlayer.Attribute(oPlayerAttribute.Type))
                        ' Display items attribute increase
                        iItemsBonus = voPlayer.ItemsAttribute(oPlayerAttribute.Type)
                        If iItemsBonus > 0 Then
                            oReport.AppendFormat("+{0}", iItemsBonus)
                        End If
                    End If
            Next

            For Each oPlayerAttribute In Database.PlayerClass(voPlayer.SecondaryClass).PlayerAttributes
                If voPlayer.Attribute(oPlayerAttribute.Type) > 0 Then
                    ' Secondary attributes use their gwBBCode key too.
                    oReport.AppendFormat(" {0}={1}", oPlayerAttribute.GWBBCode, voPlayer.Attribute(oPlayerAttribute.Type))
                    ' Display items attribute increase
                    iItemsBonus = voPlayer.ItemsAttribute(oPlayerAttribute.Type)
                    If iItemsBonus > 0 Then
                        oReport.AppendFormat("+{0}", iItemsBonus)
                    End If
                End If
            Next


            oReport.Append("]")

            ' Slots 0 to 7 of toolbar row 0 are read in order, and Nothing or empty slots are
            ' skipped, so only filled slots appear. Hyphens in WebName become spaces.
            For iSkillIndex As Integer = 0 To 7
                Dim sSkillCode As String = voPlayer.ToolBarSkill(0, iSkillIndex)
                If sSkillCode IsNot Nothing AndAlso sSkillCode <> String.Empty Then
                    Dim oSkill As Skill = Database.Skill(sSkillCode)
                    oReport.AppendFormat("[{0}]", oSkill.WebName.Replace("-", " ").Trim())
                End If
            Next


            oReport.Append("[/build]")
            oReport.Append(Environment.NewLine)
            oReport.Append(voPlayer.Note)
        Else

		' In Html the name goes inside h4, which already ends the line, so the newline is written
		' only for the other styles; _WriteNextLine would otherwise add a <br> after the heading.
		If Me.IsHtml() Then
			oReport.Append("<h4>")
		End If
		oReport.Append(Me.GetColorTitleStart())
		oReport.Append(voPlayer.Name)
		oReport.Append(Me.GetColorTitleEnd())

		If Me.IsHtml() Then
			oReport.Append("</h4>")
		Else
			Me._WriteNextLine(oReport)
		End If

		' Reads the check box directly. Html uses i tags and the bulletin-board styles use [i],
		' while radPlainText gets the note with no markers.
		If Me.chkIncludeNotes.Checked Then
            If Me.IsHtml() Then
                oReport.Append("<i>")
            ElseIf Me.IsPhpbb() OrElse Me.IsvBCode() OrElse Me.IsVNBoard() OrElse Me.IsPunBB Then
                oReport.Append("[i]")
            End If
            oReport.Append(voPlayer.Note)
            If Me.IsHtml() Then
                oReport.Append("</i>")
            ElseIf Me.IsPhpbb() OrElse Me.IsvBCode() OrElse Me.IsVNBoard() OrElse Me.IsPunBB Then
                oReport.Append("[/i]")
            End If
            Me._WriteNextLine(oReport)
        End If

        ' Leaves a blank line between the name and note block and the class line.
        Me._WriteNextLine(oReport)

        oReport.Append(voPlayer.PrimaryClass.ToString())
        oReport.Append("/")
		oReport.Append(voPlayer.SecondaryClass.ToString())
		Me._WriteNextLine(oReport)
		oReport.Append("Level: ")
		' Levels other than 20 are marked red in Html, radPhpbb and radPunBB; for example, level
		' 15 in Html becomes Level: <font color="red">15</font>. The opening and closing tests
		' must stay identical or the tags will not pair.
		If voPlayer.Level <> 20 Then
			If Me.IsHtml() Then
				oReport.Append("<font color=""red"">")
            ElseIf Me.IsPhpbb() OrElse Me.IsPunBB Then
                oReport.Append("[color=red]")
            End If
		End If
		oReport.Append(voPlayer.Level)
		If voPlayer.Level <> 20 Then
			If Me.IsHtml() Then
				oReport.Append("</font>")
			ElseIf Me.IsPhpbb() OrElse Me.IsPunBB Then
				oReport.Append("[/color]")
			End If
		End If
        Me._WriteNextLine(oReport)

        Me._WriteNextLine(oReport)

		' Primary class attributes come first, then secondary ones; _WritePlayerAttribute writes
		' nothing for an attribute whose base value is 0.
		Dim oPlayerAttribute As PlayerAttribute
		For Each oPlayerAttribute In Database.PlayerClass(voPlayer.PrimaryClass).PlayerAttributes
			Me._WritePlayerAttribute(oPlayerAttribute, oReport, voPlayer)
		Next

		For Each oPlayerAttribute In Database.PlayerClass(voPlayer.SecondaryClass).PlayerAttributes
			Me._WritePlayerAttribute(oPlayerAttribute, oReport, voPlayer)
		Next

		Me._WriteNextLine(oReport)

		' _WriteSkillAndDescription skips empty slots, so a gap in the toolbar leaves no line.
		For iSkillIndex As Integer = 0 To 7
			Me._WriteSkillAndDescription(voPlayer.ToolBarSkill(0, iSkillIndex), oReport, voPlayer)
		Next

		' The second toolbar row is written only when the option is on and the player's
		' IsAlternativeConfigurationDefine is True; otherwise neither the heading nor its skills
		' appear.
		If Me.chk2ndToolbar.Checked Then
			If voPlayer.IsAlternativeConfigurationDefine Then
				Me._WriteNextLine(oReport)
				oReport.Append("Alternative configuration")
				Me._WriteNextLine(oReport)
				Me._WriteNextLine(oReport)

				For iSkillIndex As Integer = 0 To 7
					Me._WriteSkillAndDescription(voPlayer.ToolBarSkill(1, iSkillIndex), oReport, voPlayer)
				Next
			End If
		End If

        End If

		Return oReport.ToString()
	End Function

	''' <summary>
	''' Rebuilds the whole output on every call and replaces the text box contents, so nothing from
	''' an earlier report is kept.
	''' </summary>
	Private Sub _GenerateReport()
		Dim oReport As New System.Text.StringBuilder()

        ' The radPhpbb style wraps the entire export in a quote block credited with SLOGAN; the
        ' matching [/quote] is written after all the players.
        If Me.IsPhpbb() then
            oReport.Append("[quote=""Powered by [url=http://www.skilltool.example]" & SLOGAN & "[/url]""]")
        End If

		' The scope picks the players; for account and team scope, Nothing entries in Players are
		' skipped. If no scope button is checked, only the header and footer are produced.
		If Me.radScopePlayer.Checked Then
			oReport.Append(Me._GeneratePlayerReport(Current.Player))
		ElseIf Me.radScopeAccount.Checked Then
			For Each oPlayer As Player In Current.Account(False).Players
				If oPlayer IsNot Nothing Then
					oReport.Append(Me._GeneratePlayerReport(oPlayer))
				End If
			Next
		ElseIf Me.radScopeTeam.Checked Then
			For Each oPlayer As Player In Current.Team(False).Players
				If oPlayer IsNot Nothing Then
					oReport.Append(Me._GeneratePlayerReport(oPlayer))
				End If
			Next
		End If

		' Html ends with a link showing SLOGAN, and radPhpbb closes the quote opened above; other
		' styles add no footer.
		If Me.IsHtml() Then
			oReport.Append("<a href=""http://www.skilltool.example"">")
			oReport.Append(SLOGAN)
			oReport.Append("</a>")
        ElseIf Me.IsPhpbb() Then
            oReport.Append("[/quote]")
        End If

		Me._WriteNextLine(oReport)

        ' The output is focused and fully selected so the user can copy it at once.
        Me.txtOutput.Text = oReport.ToString()
        Me.txtOutput.Focus()
        Me.txtOutput.SelectAll()
	End Sub

	''' <summary>
	''' Html gets an explicit &lt;br&gt; because markup does not render bare line breaks; every
	''' style gets the newline, which also keeps the Html source readable.
	''' </summary>
	Private Sub _WriteNextLine(ByVal voOutput As System.Text.StringBuilder)
		If Me.IsHtml() Then
			voOutput.Append("<br>")
		End If
		voOutput.Append(Environment.NewLine)
	End Sub

	''' <summary>
	''' Writes the total of base plus items and, when items add something, the split as well: base
	''' 10 with items 2 gives "Name: 12 (10+2)". An attribute with base 0 writes nothing, even when
	''' items raise it.
	''' </summary>
	Private Sub _WritePlayerAttribute(ByVal voPlayerAttribute As PlayerAttribute, ByVal voOutput As System.Text.StringBuilder, ByVal voPlayer As Player)
		If voPlayer.Attribute(voPlayerAttribute) > 0 Then
			voOutput.Append(voPlayerAttribute.ToString())
            voOutput.Append(": " + (voPlayer.Attribute(voPlayerAttribute) + voPlayer.ItemsAttribute(voPlayerAttribute.Type)).ToString()) ' Include item attributes increase
            If voPlayer.ItemsAttribute(voPlayerAttribute.Type) > 0 Then
                voOutput.Append(" (" + voPlayer.Attribute(voPlayerAttribute).ToString() + "+" + voPlayer.ItemsAttribute(voPlayerAttribute.Type).ToString() + ")")
            End If
			Me._WriteNextLine(voOutput)
		End If
	End Sub

	''' <summary>
	''' The colour comes from the class that owns the skill's linked attribute, looked up through
	''' Database.PlayerAttribute.
	''' </summary>
	Private Function _GetSkillColor(ByVal voSkill As Skill) As String
		Select Case Database.PlayerAttribute(voSkill.LinkedAttribute).PlayerClassType
			Case PlayerClassType.Warrior
				Return "#FC5531"
			Case PlayerClassType.Necromancer
				Return "#DA2FD3"
			Case PlayerClassType.Monk
				Return "#209AEC"
			Case PlayerClassType.Ranger
				Return "#00AE00"
			Case PlayerClassType.Assassin
				Return "#374E32"
			Case PlayerClassType.Ritualist
				Return "#EC8800"
		End Select

		' Any class type not listed above falls back to Silver, which is a named colour rather
		' than a hex value; both forms are placed into the same font or color tag.
		Return "Silver"
	End Function

	''' <summary>
	''' Writes one skill line and, if enabled, its description and costs; nothing is written for a
	''' Nothing or empty code. The tags nest as colour, bold, link, name, end link, end bold, then
	''' the elite marker and attribute name, then end colour, so each opening test must match its
	''' closing test.
	''' </summary>
	Private Sub _WriteSkillAndDescription(ByVal vsSkillCode As String, ByVal voOutput As System.Text.StringBuilder, ByVal voPlayer As Player)
		If vsSkillCode IsNot Nothing AndAlso vsSkillCode.Length > 0 Then
			Dim oSkill As Skill = Database.Skill(vsSkillCode)

			' Colour tags are written for Html, radPhpbb, radVNBoard, radvBcode (through IsColor)
			' and radPunBB; radVbNoColor and radPlainText get none.
			If Me.IsHtml() Then
				voOutput.Append($"<font color=""{Me._GetSkillColor(oSkill)}"">")
            ElseIf Me.IsPhpbb() OrElse Me.IsVNBoard() OrElse Me.IsColor() OrElse Me.IsPunBB Then
                voOutput.Append($"[color={Me._GetSkillColor(oSkill)}]")
            End If

			' radPlainText uses a dash bullet instead of bold. Links appear only when chkLinkSkill
			' is on: Html uses an anchor, radPhpbb, both vBCode buttons and radPunBB use
			' [URL=...], and radVNBoard uses [link=...], each closed below in the same branch.
			If Me.radPlainText.Checked Then
				voOutput.Append("- ")
			ElseIf Me.IsHtml()
                voOutput.Append("<b>")
                If ExportLink() Then
                    voOutput.Append($"<a href=""http://www.skilltool.example{oSkill.Url}"">")
                End If
			ElseIf Me.IsPhpbb() OrElse Me.IsvBCode() OrElse Me.IsPunBB Then
                voOutput.Append("[b]")
                If ExportLink() Then
                    voOutput.Append($"[URL=http://www.skilltool.example{oSkill.Url}]")
                End If

            ElseIf Me.IsVNBoard()
                voOutput.Append("[b]")
                If ExportLink() Then
                    voOutput.Append($"[link=http://www.skilltool.example{oSkill.Url}]")
                End If
            End If

			voOutput.Append(oSkill.Name)
			If Me.IsHtml() Then
				If ExportLink() Then
                    voOutput.Append("</a>")
                End If

                voOutput.Append("</b>")
			ElseIf Me.IsPhpbb() OrElse Me.IsvBCode() OrElse Me.IsPunBB Then
                If ExportLink() Then
                    voOutput.Append("[/url]")
                End If
                voOutput.Append("[/b]")
			ElseIf Me.IsVNBoard()
                If ExportLink() Then
                    voOutput.Append("[/link]")
                End If
                voOutput.Append("[/b]")
            End If

			If oSkill.Elite Then
                voOutput.Append(" [Elite]")
            End If

            voOutput.Append(" (")
			voOutput.Append(Database.PlayerAttribute(oSkill.LinkedAttribute).Name)
            voOutput.Append(")")
            
			If Me.IsHtml() Then
				voOutput.Append("</font>")
            ElseIf Me.IsPhpbb() OrElse Me.IsVNBoard() OrElse Me.IsColor() OrElse Me.IsPunBB Then
                voOutput.Append("[/color]")
            End If
            Me._WriteNextLine(voOutput)

			' This reads the saved config rather than chkIncludeDescription; the two agree because
			' _OptionChanged copies the box into the config before each rebuild.
			If Database.CurrentConfig.IncludeSkillDescription Then
				voOutput.Append(oSkill.DescriptionWithValue(voPlayer))
                Me._WriteNextLine(voOutput)

                If Me.IsHtml() Then
                    voOutput.Append("<font size=""2"">")
                End If
                ' A skill with adrenaline above 0 shows only its adrenaline cost. Otherwise it
                ' shows energy and cast time adjusted for this player, plus the unadjusted
                ' recharge time. Labels come from Language.GetText, and the two newlines leave a
                ' blank line before the next skill.
                If oSkill.Adrenaline > 0 Then
                    voOutput.Append($"{Language.GetText("globalAdrenaline")}:")
                    voOutput.Append(oSkill.Adrenaline)
                Else
                    voOutput.Append($"{Language.GetText("globalEnergy")}:")
                    voOutput.Append(oSkill.EnergyCostAdjusted(voPlayer))
                    voOutput.Append($"  {Language.GetText("globalCast")}:")
                    voOutput.Append(oSkill.CastTimeAdjusted(voPlayer))
                    voOutput.Append($"  {Language.GetText("globalRecharge")}:")
                    voOutput.Append(oSkill.RechargeTime)
                End If
                If Me.IsHtml() Then
                    voOutput.Append("</font>")
                End If
                Me._WriteNextLine(voOutput)
                Me._WriteNextLine(voOutput)
            End If
		End If
	End Sub

#End Region


#Region " Events "

	''' <summary>
	''' Every option handler routes to _OptionChanged, which does nothing until _bInit is set and
	''' afterwards saves the settings and rebuilds the report.
	''' </summary>
	Private Sub radPlainText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPlainText.CheckedChanged
		Me._OptionChanged()
	End Sub

	Private Sub radvBcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radvBcode.CheckedChanged
		Me._OptionChanged()
	End Sub

	Private Sub radVNBoard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radVNBoard.CheckedChanged
		Me._OptionChanged()
	End Sub

	Private Sub radHtml_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radHtml.CheckedChanged
		Me._OptionChanged()
	End Sub

	Private Sub radHtmlLight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me._OptionChanged()
	End Sub

	Private Sub radHtmlDark_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me._OptionChanged()
	End Sub

    Private Sub radPhpbb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPhpbb.CheckedChanged
        Me._OptionChanged()
    End Sub

	Private Sub radPhpbbDark_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me._OptionChanged()
	End Sub

	Private Sub radPhpbbLight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me._OptionChanged()
	End Sub

	Private Sub radOldvBCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me._OptionChanged()
	End Sub

    Private Sub radPunBB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPunBB.CheckedChanged
        Me._OptionChanged()
    End Sub

    Private Sub radgwBBCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radgwBBCode.CheckedChanged
        Me._OptionChanged()
    End Sub

	Private Sub chkIncludeDescription_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeDescription.CheckedChanged
		Me._OptionChanged()
	End Sub

	Private Sub chkIncludeNotes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeNotes.CheckedChanged
		Me._OptionChanged()
	End Sub

	Private Sub chkIncludeEquipment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me._OptionChanged()
	End Sub

	Private Sub chk2ndToolbar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2ndToolbar.CheckedChanged
		Me._OptionChanged()
    End Sub

    Private Sub chkLinkSkill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLinkSkill.CheckedChanged
        Me._OptionChanged()
    End Sub

	''' <summary>
	''' Scope buttons go through _OptionChanged too, but the scope is not stored in the config, so
	''' this only saves the other options again and rebuilds the report for the new set of players.
	''' </summary>
	Private Sub radScopePlayer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radScopePlayer.CheckedChanged
		Me._OptionChanged()
	End Sub

	Private Sub radScopeAccount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radScopeAccount.CheckedChanged
		Me._OptionChanged()
	End Sub

	Private Sub radScopeTeam_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radScopeTeam.CheckedChanged
		Me._OptionChanged()
    End Sub

    Private Sub lnkgwonline_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkgwonline.LinkClicked
        Dim oLnk As New Link("http://forums.gwonline.net/")
    End Sub

    Private Sub lnkVnBoard_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVnBoard.LinkClicked
        Dim oLnk As New Link("http://vnboards.ign.com/Guild_Wars/c15820/")
    End Sub

    Private Sub lnkOgaming_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOgaming.LinkClicked
        Dim oLnk As New Link("http://guildwars.ogaming.com/forum/")
    End Sub

    Private Sub lnkGuildHall_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGuildHall.LinkClicked
        Dim oLnk As New Link("http://www.guild-hall.net/forum")
    End Sub

    Private Sub lnkRpgStar_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRpgStar.LinkClicked
        Dim oLnk As New Link("http://www.rpgstars.com/forums/")
    End Sub

    Private Sub lnkGuru_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGuru.LinkClicked
        Dim oLnk As New Link("http://www.guildwarsguru.com/forum/")
    End Sub

    Private Sub lnkphotics_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkphotics.LinkClicked
        Dim oLnk As New Link("http://forum.photics.com/")
    End Sub

    Private Sub lnkFranceGw_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFranceGw.LinkClicked
        Dim oLnk As New Link("http://www.france-guildwars.com")
    End Sub

    Private Sub lnkmmorpgs_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkmmorpgs.LinkClicked
        Dim oLnk As New Link("http://mmorpgs.info/")
    End Sub

    Private Sub lnkgwgamonade_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkgwgamonade.LinkClicked
        Dim oLnk As New Link("http://gw.gamona.de")
    End Sub


    Private Sub lnkmondespersistants_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkmondespersistants.LinkClicked
        Dim oLnk As New Link("http://forums.mondespersistants.com")
    End Sub

    Private Sub lnkthelair_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkthelair.LinkClicked
        Dim oLnk As New Link("http://www.thelair.it")
    End Sub

    Private Sub lnkanzgw_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim oLnk As New Link("http://www.anzgw.com/forum/")
    End Sub

    Private Sub lnkgwshackus_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkgwshackus.LinkClicked
        Dim oLnk As New Link("http://gwshack.us/")
    End Sub

    ''' <summary>
    ''' Hovering over the output selects all of it, as _GenerateReport does after each rebuild, so
    ''' the text is ready to copy.
    ''' </summary>
    Private Sub txtOutput_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles txtOutput.MouseEnter
        Me.txtOutput.Focus()
        Me.txtOutput.SelectAll()
    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking, so entering or leaving radVbNoColor always clears
    ''' chkLinkSkill. This handler does not call _OptionChanged itself; clearing the box raises
    ''' chkLinkSkill's change event only if it was checked, and that handler saves and rebuilds.
    ''' </summary>
    Private Sub radVbNoColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radVbNoColor.CheckedChanged
        Me.chkLinkSkill.Checked = False
    End Sub

#End Region

End Class
