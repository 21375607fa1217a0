' Edits one Modifier object through a row of fields whose set, order, ranges and labels depend on
' the modifier's type. The fixed lists are filled once by _Bind, from Load or from the Modifier
' setter, whichever runs first. Assigning Modifier copies its values into the fields with their
' change handlers detached, then calls _SetVisibilityRangeAndPosition. That method keeps only the
' fields the type uses, sets their limits and defaults, and has _DisplayControls lay them out left
' to right. Later edits go straight back into the modifier through the handlers, so a modifier
' must be assigned before the user can change anything.
Imports PriraFen

Public Class ucEquipmentModifier
    ''' <summary>
    ''' X position of the first field. _DisplayControls places every later field to the right of it.
    ''' </summary>
    Private Const conPOSITION_START_X As Integer = 222 + 2
    ''' <summary>
    ''' Gap in pixels added after each field's width before the next field starts.
    ''' </summary>
    Private Const conPOSITION_SEPARATOR As Integer = 5

#Region " Member "
    ''' <summary>
    ''' Fields used by the current modifier type, in display order. These are rebuilt on each layout
    ''' pass and kept parallel with _oLabels, so entry i of one belongs to entry i of the other.
    ''' </summary>
    Dim _oControls As ArrayList
    Dim _oLabels As ArrayList
    ''' <summary>
    ''' Set only after a complete bind. It stays False in the designer, so every later call to _Bind
    ''' does nothing once it has run.
    ''' </summary>
    Dim _bInit As Boolean = False
    ''' <summary>
    ''' The modifier being edited. Every change handler writes into this object directly rather than
    ''' into a copy.
    ''' </summary>
    Dim _oModifier As Modifier
#End Region

    Private Sub ucEquipmentModifier_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' _Bind runs here as well as in the Modifier setter. _bInit keeps it to one fill.
        Me._Bind()
        'register for language change
        AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged
    End Sub

    Private Sub ucEquipmentModifier_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The language event outlives the builder, so a disposed field stops listening to it.
        RemoveHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged
    End Sub

    Private Sub _Bind()
        ' _bInit keeps the lists from being filled twice when both Load and the Modifier
        ' setter call this. Nothing is bound in the designer.
        If Not _bInit AndAlso Not DesignMode Then
            ' Resources are bound before the lists are filled. _BindResources logs its own errors
            ' and returns, so a failure there still lets the lists load.
            Me._BindResources()

            '-------------------MODIFIER TYPE-----------------------
            lstModifierType.Items.Clear()

            ' The order of these Add calls is the order of the dropdown. The setter later selects
            ' an entry by passing Database.ModifierTypeInfo for the type, so an entry is found
            ' only when that object equals one added here.
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.None))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.Armor))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.BonusChancePercent))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.BonusChanceDamage))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.DamageBonus))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.DamageBonusForced))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.Conditional))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.CraftedByGoodCondition))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.ImproveCastTime))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.FasterCastReq))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.EnergyForced))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.EnergyRegeneration))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.HealthRegeneration))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.DecrMinArmor))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.DoubleAdrenaline))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.IncrCritDmg))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.IncrEnergy))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.Stacking))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.Energy))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.BonusChanceDamageForced))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.Absorption))
            lstModifierType.Items.Add(Database.ModifierTypeInfo(ModifierType.Minus1EnergyIfBonus))

            ' Entries show their Description property instead of ToString.
            lstModifierType.DisplayMember = "Description"

            '--------------------PLAYER ATTRIBUTE TYPE-------------------------
            RemoveHandler lstPlayerAttributeType.SelectedIndexChanged, AddressOf Me.lstPlayerAttributeType_SelectedIndexChanged
            ' Binding a data source can raise SelectedIndexChanged. The handler is detached around
            ' the binding because the handler writes into _oModifier, which is still Nothing on
            ' the first bind.
            lstPlayerAttributeType.DataSource = [Enum].GetValues(GetType(PlayerAttributeType))
            AddHandler lstPlayerAttributeType.SelectedIndexChanged, AddressOf Me.lstPlayerAttributeType_SelectedIndexChanged

            '------------------------DAMAGE TYPE--------------------------------
            Dim oDamageTypeInfo As DamageTypeInfo
            RemoveHandler lstDamageType.SelectedIndexChanged, AddressOf Me.lstDamageType_SelectedIndexChanged
            ' Damage types appear in the order the listing's Values enumerate.
            For Each oDamageTypeInfo In Database.DamageTypeInfoListing.Values
                lstDamageType.Items.Add(oDamageTypeInfo)
            Next
            ' Entries show their Name property.
            lstDamageType.DisplayMember = "Name"
            ' This handler has no Handles clause, so attaching it here is what wires it up. The
            ' setter only detaches and reattaches it around its own selection.
            AddHandler lstDamageType.SelectedIndexChanged, AddressOf Me.lstDamageType_SelectedIndexChanged

            ' Set only after every list is filled, so an exception above lets a later call try the
            ' whole bind again.
            _bInit = True
        End If
    End Sub

#Region " Property "
    ''' <summary>
    ''' A Nothing value is ignored, and the previously assigned modifier stays in place. Get returns
    ''' the same object the handlers write into.
    ''' </summary>
    Public Property Modifier() As Modifier
        Get
            Return _oModifier
        End Get
        Set(ByVal Value As Modifier)
            If Not Value Is Nothing Then

                ' The lists must exist before any value can be selected in them, so _Bind runs
                ' before the modifier is stored.
                Me._Bind()
                'init new modifier
                Me._oModifier = Value

                '--------------MODIFIER TYPE---------------
                RemoveHandler lstModifierType.SelectedIndexChanged, AddressOf Me.lstModifierType_SelectedIndexChanged
                ' Each field is loaded with its handler detached, so copying the modifier's values
                ' into the fields doesn't write them back into the same modifier.
                lstModifierType.SelectedItem = Database.ModifierTypeInfo(_oModifier.Type)
                AddHandler lstModifierType.SelectedIndexChanged, AddressOf Me.lstModifierType_SelectedIndexChanged

                '-----------DAMAGE TYPE--------------------
                Dim oDamageTypeInfo As DamageTypeInfo
                ' The damage list holds DamageTypeInfo objects, so it is scanned by Type and the
                ' matching position is selected. If no entry matches, the earlier selection is
                ' left unchanged.
                Dim iIndex As Integer = 0
                RemoveHandler lstDamageType.SelectedIndexChanged, AddressOf Me.lstDamageType_SelectedIndexChanged
                For Each oDamageTypeInfo In lstDamageType.Items
                    If oDamageTypeInfo.Type = _oModifier.DamageType Then
                        lstDamageType.SelectedIndex = iIndex
                        Exit For
                    End If
                    iIndex += 1
                Next
                AddHandler lstDamageType.SelectedIndexChanged, AddressOf Me.lstDamageType_SelectedIndexChanged

                '------------PRIMARY ATTRIBUTE-------------
                RemoveHandler lstPlayerAttributeType.SelectedIndexChanged, AddressOf Me.lstPlayerAttributeType_SelectedIndexChanged
                ' The list's entries are boxed PlayerAttributeType values, from the enum binding
                ' or from Filter, so the modifier's enum value is found by equality.
                lstPlayerAttributeType.SelectedItem = _oModifier.AttributeType
                AddHandler lstPlayerAttributeType.SelectedIndexChanged, AddressOf Me.lstPlayerAttributeType_SelectedIndexChanged

                '----------VALUE 1------------------------
                RemoveHandler txtValue.TextChanged, AddressOf Me.txtValue_ValueChanged
                ' NumericUpDown throws when Value is set outside Minimum to Maximum. The range is
                ' opened to all of Decimal first so any stored value loads, and
                ' _SetVisibilityRangeAndPosition narrows it afterwards.
                txtValue.Maximum = Decimal.MaxValue
                txtValue.Minimum = Decimal.MinValue
                If _oModifier.Type = ModifierType.Absorption Then
                    ' Absorption values are shown negated, so the -3 to -1 range set later means
                    ' stored values of 1 to 3.
                    txtValue.Value = -_oModifier.Value
                Else
                    txtValue.Value = _oModifier.Value
                End If
                AddHandler txtValue.TextChanged, AddressOf Me.txtValue_ValueChanged

                '---------VALUE 2-------------------------
                RemoveHandler txtValue2.TextChanged, AddressOf Me.txtValue2_ValueChanged
                txtValue2.Maximum = Decimal.MaxValue
                txtValue2.Minimum = Decimal.MinValue
                ' Value2 gets the same widened range, so any stored number can be loaded before
                ' the type-specific limits apply.
                txtValue2.Value = _oModifier.Value2
                AddHandler txtValue2.TextChanged, AddressOf Me.txtValue2_ValueChanged

                '--------REQUIRED LEVEL--------------------
                RemoveHandler txtReqLevel.TextChanged, AddressOf Me.txtReqLevel_ValueChanged
                ' Unlike the two value boxes, this box's range is not widened here, so the stored
                ' ReqLevel has to lie within the limits the box already has.
                txtReqLevel.Value = _oModifier.ReqLevel
                AddHandler txtReqLevel.TextChanged, AddressOf Me.txtReqLevel_ValueChanged

                '-------------------------------------------

                Me._SetVisibilityRangeAndPosition()

            End If
        End Set
    End Property
#End Region

#Region " Helper and Handler "

    ''' <summary>
    ''' A new type is stored first and the fields are rebuilt afterwards, so the per-type defaults
    ''' below see the new type's values.
    ''' </summary>
    Private Sub lstModifierType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstModifierType.SelectedIndexChanged
        Modifier.Type = CType(lstModifierType.SelectedItem, ModifierTypeInfo).Type
        Me._SetVisibilityRangeAndPosition()
    End Sub

    ''' <summary>
    ''' Hides every field and label, then re-adds only those the current type uses, in the order
    ''' they should appear. None and BonusChanceDamageForced match no case and end with every field
    ''' hidden.
    ''' </summary>
    Private Sub _SetVisibilityRangeAndPosition()
        ' Fresh lists each time, so fields from the previous type don't carry over into the new
        ' layout.
        Me._oControls = New ArrayList
        Me._oLabels = New ArrayList

        lblValue.Visible = False
        lblValue2.Visible = False
        lblReqLevel.Visible = False
        lblPlayerAttributeType.Visible = False
        lblDamageType.Visible = False
        lblCharacterState.Visible = False

        txtValue.Visible = False
        txtValue2.Visible = False
        txtReqLevel.Visible = False
        lstPlayerAttributeType.Visible = False
        lstDamageType.Visible = False
        lstCharacterState.Visible = False

        ' Captured before the state list is rebuilt, so that _AddState can reselect the modifier's
        ' current state in the new list.
        Dim oCharacterStateType As CharacterStateType = Modifier.CharacterStateType
        ' The value is read before a narrower range clamps the box. A new type has been reset to 0.
        Dim liValue As Integer = Modifier.Value
        ' The state list is rebuilt for each type, so only the states offered for that type can be
        ' chosen.
        lstCharacterState.Items.Clear()
        lstCharacterState.Visible = False
        ' _DisplayControls disables a state list that has a single entry, as in the
        ' BonusChanceDamage case. It is re-enabled here so the next type starts usable.
        lstCharacterState.Enabled = True
        txtValue.Enabled = True


        Select Case Modifier.Type
            Case ModifierType.Absorption
                Me._AddControl(txtValue, lblValue, "Abs.")
                txtValue.Minimum = -3
                txtValue.Maximum = -1

                Me._AddControl(lstCharacterState, lblCharacterState, "While")
                ' None is listed first and every call passes the captured state, so whichever
                ' entry equals it ends up selected.
                Me._AddState(CharacterStateType.None, oCharacterStateType)
                Me._AddState(CharacterStateType.Block, oCharacterStateType)
                Me._AddState(CharacterStateType.Blind, oCharacterStateType)
                Me._AddState(CharacterStateType.Dazed, oCharacterStateType)

                ' For Absorption, Value2 holds a percent chance from 0 to 10.
                Me._AddControl(txtValue2, lblValue2, "% chance")
                txtValue2.Minimum = 0
                txtValue2.Maximum = 10

            Case ModifierType.Armor
                Me._AddControl(txtValue, lblValue, "Armor")
                txtValue.Minimum = -20
                txtValue.Maximum = 100

                ' Required level is shown with no range set here, so it keeps whatever limits the
                ' box already has.
                Me._AddControl(txtReqLevel, lblReqLevel, "Req.")

                Me._AddControl(lstCharacterState, lblCharacterState, "While")
                Me._AddState(CharacterStateType.None, oCharacterStateType)
                Me._AddState(CharacterStateType.Bow, oCharacterStateType)
                Me._AddState(CharacterStateType.Hammer, oCharacterStateType)
                Me._AddState(CharacterStateType.Block, oCharacterStateType)
                Me._AddState(CharacterStateType.Blind, oCharacterStateType)
                Me._AddState(CharacterStateType.Dazed, oCharacterStateType)

                Me._AddControl(lstDamageType, lblDamageType, "Damage type")
                Me._AddControl(lstPlayerAttributeType, lblPlayerAttributeType, "Attribute")

            Case ModifierType.BonusChancePercent

                Me._AddControl(txtValue, lblValue, "% bonus")
                ' This default is written into the modifier only. If the box then holds 50 from
                ' the previous type, the 10 to 30 range clamps it to 30, and its TextChanged
                ' handler stores 30 over this 10.
                If Modifier.Value = 0 Then
                    Modifier.Value = 10
                End If
                txtValue.Minimum = 10
                txtValue.Maximum = 30
                txtValue.Enabled = True

                Me._AddControl(txtValue2, lblValue2, "% chance")
                txtValue2.Minimum = 5
                txtValue2.Maximum = 30

            Case ModifierType.BonusChanceDamage

                Me._AddControl(txtValue, lblValue, "Bonus")
                txtValue.Minimum = 1
                txtValue.Maximum = 10
                If Modifier.Value = 0 Then
                    Modifier.Value = 1
                End If
                Me._AddControl(lstPlayerAttributeType, lblPlayerAttributeType, "Bonus")

                ' The chance and the state list are offered only for weapons and shields. For
                ' other equipment, Value2 and the character state are hidden and left as they
                ' were.
                If EquipmentTypeInfo.IsWeapon(Modifier.EquipmentType) OrElse EquipmentTypeInfo.IsShield(Modifier.EquipmentType) Then

                    Me._AddControl(txtValue2, lblValue2, "% chance")
                    txtValue2.Minimum = 1
                    txtValue2.Maximum = 50

                    Me._AddControl(lstCharacterState, lblCharacterState, "While")
                    Modifier.CharacterStateType = CharacterStateType.HexEpidemic
                    ' Passing HexEpidemic as both arguments makes the only entry selected.
                    ' _DisplayControls then disables the list because it has one entry.
                    Me._AddState(CharacterStateType.HexEpidemic, CharacterStateType.HexEpidemic)
                End If

            Case ModifierType.DamageBonus

                ' DamageBonus edits nothing but the damage type.
                Me._AddControl(lstDamageType, lblDamageType, "Damage type")

            Case ModifierType.DamageBonusForced

                Me._AddControl(lstDamageType, lblDamageType, "Damage type")

                ' Forced damage keeps its minimum in Value and its maximum in Value2, each limited
                ' to 1 to 100.
                Me._AddControl(txtValue, lblValue, "Min")
                txtValue.Minimum = 1
                txtValue.Maximum = 100

                Me._AddControl(txtValue2, lblValue2, "Max")
                txtValue2.Minimum = 1
                txtValue2.Maximum = 100

                Me._AddControl(txtReqLevel, lblReqLevel, "Req.")
                Me._AddControl(lstPlayerAttributeType, lblPlayerAttributeType, "Attribute")

            Case ModifierType.Conditional

                Me._AddControl(txtValue, lblValue, "% Bonus")
                txtValue.Minimum = 1
                txtValue.Maximum = 50

                Me._AddControl(lstCharacterState, lblCharacterState, "While")
                Me._AddState(CharacterStateType.None, oCharacterStateType)
                Me._AddState(CharacterStateType.Block, oCharacterStateType)
                Me._AddState(CharacterStateType.Crippled, oCharacterStateType)
                Me._AddState(CharacterStateType.Deepfreeze, oCharacterStateType)
                Me._AddState(CharacterStateType.Blind, oCharacterStateType)
                Me._AddState(CharacterStateType.Dazed, oCharacterStateType)


            Case ModifierType.CraftedByGoodCondition

                ' Only Value2 is used by this type. A stored 0 becomes a 10 percent chance.
                Me._AddControl(txtValue2, lblValue2, "% chance")
                txtValue2.Minimum = 1
                txtValue2.Maximum = 50
                If Modifier.Value2 = 0 Then Modifier.Value2 = 10

            Case ModifierType.ImproveCastTime

                Me._AddControl(txtValue, lblValue, "% longer")
                txtValue.Minimum = 1
                txtValue.Maximum = 50
                ' A stored 0 becomes 20.
                If Modifier.Value = 0 Then Modifier.Value = 20

            Case ModifierType.FasterCastReq

                Me._AddControl(txtValue, lblValue, "Energy")
                txtValue.Minimum = -20
                txtValue.Maximum = 50

                ' FasterCastReq shows Energy, required level, attribute and state, in that order
                ' from left to right.
                Me._AddControl(txtReqLevel, lblReqLevel, "Req.")
                Me._AddControl(lstPlayerAttributeType, lblPlayerAttributeType, "Attribute")


                Me._AddControl(lstCharacterState, lblCharacterState, "While")
                Me._AddState(CharacterStateType.None, oCharacterStateType)
                Me._AddState(CharacterStateType.Block, oCharacterStateType)
                Me._AddState(CharacterStateType.Crippled, oCharacterStateType)
                Me._AddState(CharacterStateType.Deepfreeze, oCharacterStateType)
                Me._AddState(CharacterStateType.Blind, oCharacterStateType)
                Me._AddState(CharacterStateType.Dazed, oCharacterStateType)

            Case ModifierType.EnergyRegeneration

                Me._AddControl(txtValue, lblValue, "Energy regen")
                txtValue.Minimum = -3
                txtValue.Maximum = 3
                ' An empty value defaults to -1 in the box. TextChanged is attached here, so the
                ' modifier receives it too; a stored value stays.
                If liValue = 0 Then txtValue.Value = -1

            Case ModifierType.EnergyForced

                Me._AddControl(txtValue, lblValue, "Energy")
                txtValue.Minimum = 1
                txtValue.Maximum = 5
                If Modifier.Value = 0 Then
                    Modifier.Value = 1
                End If

            Case ModifierType.HealthRegeneration

                Me._AddControl(txtValue, lblValue, "Health")
                txtValue.Minimum = -50
                txtValue.Maximum = 100

                ' Required level and attribute sit between the health value and the state list.
                Me._AddControl(txtReqLevel, lblReqLevel, "Req.")
                Me._AddControl(lstPlayerAttributeType, lblPlayerAttributeType, "Attribute")

                Me._AddControl(lstCharacterState, lblCharacterState, "While")
                Me._AddState(CharacterStateType.None, oCharacterStateType)
                Me._AddState(CharacterStateType.Blind, oCharacterStateType)
                Me._AddState(CharacterStateType.Block, oCharacterStateType)
                Me._AddState(CharacterStateType.Dazed, oCharacterStateType)

            Case ModifierType.Stacking '-----------------------------------------

                Me._AddControl(txtValue, lblValue, "Life")
                txtValue.Minimum = 1
                txtValue.Maximum = 20
                ' A stored 0 becomes 5 in the modifier. The box is clamped into 1 to 20
                ' separately.
                If Modifier.Value = 0 Then
                    Modifier.Value = 5
                End If

            Case ModifierType.DecrMinArmor

                Me._AddControl(txtValue, lblValue, "Health regen")
                txtValue.Minimum = -2
                txtValue.Maximum = 1
                ' An empty value defaults to -1, as for EnergyRegen.
                If liValue = 0 Then txtValue.Value = -1

            ' Both types share one layout: a chance in Value2, defaulting to 20, and an attribute.
            Case ModifierType.IncrCritDmg, ModifierType.DoubleAdrenaline
                Me._AddControl(txtValue2, lblValue2, "% chance")
                txtValue2.Minimum = 1
                txtValue2.Maximum = 50
                If Modifier.Value2 = 0 Then Modifier.Value2 = 20

                Me._AddControl(lstPlayerAttributeType, lblPlayerAttributeType, "Attribute")

            ' This list has no None entry. If the modifier's state is not one of these eight,
            ' nothing is selected and its stored state is kept.
            Case ModifierType.IncrEnergy, ModifierType.Energy

                Me._AddControl(lstCharacterState, lblCharacterState, "Character state")
                Me._AddState(CharacterStateType.SpearProof, oCharacterStateType)
                Me._AddState(CharacterStateType.AxeProof, oCharacterStateType)
                Me._AddState(CharacterStateType.ScytheProof, oCharacterStateType)
                Me._AddState(CharacterStateType.SwordProof, oCharacterStateType)
                Me._AddState(CharacterStateType.StaffProof, oCharacterStateType)
                Me._AddState(CharacterStateType.WandProof, oCharacterStateType)
                Me._AddState(CharacterStateType.MartialWeaponProtection, oCharacterStateType)
                Me._AddState(CharacterStateType.OnUnconscious, oCharacterStateType)

            Case ModifierType.Minus1EnergyIfBonus

                Me._AddControl(lstDamageType, lblDamageType, "Damage type")
                Me._AddControl(lstCharacterState, lblCharacterState, "While")
                ' Only three states are offered, and None is not among them.
                Me._AddState(CharacterStateType.Blind, oCharacterStateType)
                Me._AddState(CharacterStateType.Block, oCharacterStateType)
                Me._AddState(CharacterStateType.Dazed, oCharacterStateType)

        End Select

        ' Layout runs once, after every field for the type is registered. The order of the
        ' _AddControl calls above sets the order from left to right.
        Me._DisplayControls(Me._oControls, Me._oLabels)
    End Sub

    ''' <summary>
    ''' Registers a field and its label at the same index in the parallel lists. A Nothing label is
    ''' allowed and only its text update is skipped.
    ''' </summary>
    Private Sub _AddControl(ByVal voControl As Control, ByVal voLabel As Label, ByVal vsTitle As String)
        Me._oControls.Add(voControl)
        Me._oLabels.Add(voLabel)
        If Not voLabel Is Nothing Then
            voLabel.Text = vsTitle
        End If
    End Sub

    ''' <summary>
    ''' Each field moves right by the wider of the control and its label, plus
    ''' conPOSITION_SEPARATOR.
    ''' </summary>
    Private Sub _DisplayControls(ByVal voControls As ArrayList, ByVal voLabels As ArrayList)
        ' Example: with a start of 224, a 60 px box and a label measured at 80 px, the next field
        ' starts at 224 + 80 + 5 = 309.
        Dim iIndex As Integer = 0
        Dim iPosX As Integer = conPOSITION_START_X
        Dim oControl As Control
        Dim oLabel As Label
        While iIndex < voControls.Count
            oControl = CType(voControls.Item(iIndex), Control)

            If voLabels.Item(iIndex) Is Nothing Then
                oLabel = Nothing
            Else
                oLabel = CType(voLabels.Item(iIndex), Label)
            End If
            oControl.Visible = True
            ' Only X changes. Each field keeps the Y it was given in the designer, so every field
            ' stays in its own row position.
            oControl.Location = New System.Drawing.Point(iPosX, oControl.Location.Y)

            ' A combo with exactly one entry offers no choice. It is disabled and that entry is
            ' selected, which also stores it through the selection handler. The check matches the
            ' exact ComboBox type only.
            If oControl.GetType Is GetType(ComboBox) AndAlso CType(oControl, ComboBox).Items.Count = 1 Then
                'don't change if one than one Items exist
                oControl.Enabled = False
                CType(oControl, ComboBox).SelectedIndex = 0
            End If

            If Not oLabel Is Nothing Then
                oLabel.Visible = True
                oLabel.Location = New System.Drawing.Point(iPosX, oLabel.Location.Y)
                ' A Graphics object is taken from a loaded image only to measure the label's text.
                ' The label is sized to that width plus 1 pixel, and the Graphics is disposed by
                ' Using.
                Using oGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ImageManager.GetImage("pipe_vertical"))
                    oLabel.Width = CInt(oGraphics.MeasureString(oLabel.Text, oLabel.Font).Width) + 1
                End Using
            End If

            ' The next position is taken from the wider of the field and its label, so a long
            ' label never overlaps the next field.
            If oLabel Is Nothing OrElse oLabel.Width <= oControl.Width Then
                iPosX += oControl.Width + conPOSITION_SEPARATOR
            Else
                iPosX += oLabel.Width + conPOSITION_SEPARATOR
            End If
            iIndex += 1
        End While
    End Sub

    ''' <summary>
    ''' Appends the state for viNewState to lstCharacterState and selects it when it equals
    ''' viCurrentState. The handler is detached so that this preselection doesn't write into the
    ''' modifier.
    ''' </summary>
    Private Sub _AddState(ByVal viNewState As CharacterStateType, ByVal viCurrentState As CharacterStateType)
        RemoveHandler lstCharacterState.SelectedIndexChanged, AddressOf Me.lstCharacterState_SelectedIndexChanged
        lstCharacterState.Items.Add(Database.CharacterState(viNewState))
        If viNewState = viCurrentState Then
            ' The entry just added is the last one, so its index is Count - 1.
            lstCharacterState.SelectedIndex = lstCharacterState.Items.Count - 1
        End If
        AddHandler lstCharacterState.SelectedIndexChanged, AddressOf Me.lstCharacterState_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Val reads the leading number from the text and ignores the rest. Convert.ToInt32 rounds that
    ''' Double, and it throws past the Int32 range, which sends control to the catch.
    ''' </summary>
    Private Sub txtValue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        Try
            '------handle digit overflow (this should not happen!)-----------------------
            If Modifier.Type = ModifierType.Absorption Then
                ' This undoes the display negation for Absorption.
                _oModifier.Value = -Convert.ToInt32(Val(txtValue.Text))
            Else
                _oModifier.Value = Convert.ToInt32(Val(txtValue.Text))
            End If
        Catch ex As Exception
            ' Setting the box to 0 changes its text, so this handler can run once more with the
            ' new value.
            txtValue.Value = 0
        End Try
    End Sub

    Private Sub txtValue2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue2.TextChanged
        Try
            '------handle digit overflow (this should not happen!)-----------------------
            _oModifier.Value2 = Convert.ToInt32(Val(txtValue2.Text))
        Catch ex As Exception
            txtValue2.Value = 0
        End Try
    End Sub

    Private Sub lstPlayerAttributeType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPlayerAttributeType.SelectedIndexChanged
        ' The list holds enum values, so the selected item unboxes straight to the attribute type.
        _oModifier.AttributeType = CType(lstPlayerAttributeType.SelectedItem, PlayerAttributeType)
    End Sub

    Private Sub lstDamageType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores only the Type of the selected DamageTypeInfo, not the object itself.
        _oModifier.DamageType = CType(lstDamageType.SelectedItem, DamageTypeInfo).Type
    End Sub

    Private Sub lstCharacterState_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCharacterState.SelectedIndexChanged
        ' The None enum value is tested first. Any other entry is treated as a CharacterState
        ' object, and its Type is stored.
        If lstCharacterState.SelectedItem.Equals(CharacterStateType.None) Then
            _oModifier.CharacterStateType = CharacterStateType.None
        Else
            _oModifier.CharacterStateType = CType(lstCharacterState.SelectedItem, CharacterState).Type
        End If
    End Sub

    Private Sub txtReqLevel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReqLevel.TextChanged
        Try
            ' CInt throws on empty or non-numeric text. The catch then stores 0 and puts "0" back
            ' into the box, so the box and the modifier agree.
            Me._oModifier.ReqLevel = CInt(txtReqLevel.Text)
        Catch ex As Exception
            ' Sonst 0
            _oModifier.ReqLevel = 0
            txtReqLevel.Text = "0"
        End Try
    End Sub
#End Region

#Region " Public "
    ''' <summary>
    ''' Limits the attribute list to None plus the attributes of the given player class. The
    ''' modifier's attribute is selected again if it is among them. Otherwise nothing is selected
    ''' and the modifier keeps its value. Since _bInit is already set, a later _Bind doesn't bring
    ''' back the full enum list.
    ''' </summary>
    Public Sub Filter(ByVal viPlayerClass As PlayerClassType)
        ' Items cannot be changed while DataSource is set, so the enum binding is dropped first.
        ' None stays first so that no attribute can still be chosen. The handler is detached so
        ' that the emptied list does not reset the modifier's attribute.
        RemoveHandler lstPlayerAttributeType.SelectedIndexChanged, AddressOf Me.lstPlayerAttributeType_SelectedIndexChanged
        lstPlayerAttributeType.DataSource = Nothing
        lstPlayerAttributeType.Items.Clear()
        lstPlayerAttributeType.Items.Add(PlayerAttributeType.None)
        For Each oPlayerAttribute As PlayerAttribute In Database.PlayerClass(viPlayerClass).PlayerAttributes
            lstPlayerAttributeType.Items.Add(oPlayerAttribute.Type)
        Next
        If Not _oModifier Is Nothing Then lstPlayerAttributeType.SelectedItem = _oModifier.AttributeType
        AddHandler lstPlayerAttributeType.SelectedIndexChanged, AddressOf Me.lstPlayerAttributeType_SelectedIndexChanged
    End Sub
#End Region

    ''' <summary>
    ''' Re-applies the translated texts each time the language changes while the control is alive.
    ''' </summary>
    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me._BindTranslatedRessource()
    End Sub

    Private Sub _BindResources()
        Try
            ' Base colours are applied to the child controls before the translated texts.
            [Global].SetFormBaseColor(Me.Controls)
            Me._BindTranslatedRessource()
        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failure here doesn't stop the control from
            ' loading.
            [Global].LogError("_BindResources", ex)
        End Try
    End Sub

    Private Sub _BindTranslatedRessource()

    End Sub
End Class
