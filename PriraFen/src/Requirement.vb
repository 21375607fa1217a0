' Holds one condition made of optional filters (class, damage type, character state, spell type
' and player attribute) plus an integer value, and converts it to and from XML. Each filter has a
' neutral default of All, None or Any. Write emits only the filters that differ from their
' defaults, and Read fills in only the elements it finds. The Type is never written, so after a
' Read it keeps whatever the instance already had, such as a value given to the constructor.
' IsDefine decides whether Write produces anything, so a Value set without any filter is not
' saved.
Imports System.Xml

Public Class Requirement
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal viRequirementType As RequirementType)
        MyBase.New()
        _iType = viRequirementType
    End Sub

    Private _iType As RequirementType
    ''' <summary>
    ''' These initial values are exactly the ones that Write and IsDefine treat as unset.
    ''' </summary>
    Private _iClassType As PlayerClassType = PlayerClassType.All
    Private _iDamageType As DamageType = DamageType.All
    Private _iCharacterState As CharacterStateType = CharacterStateType.None
    Private _iSpellType As SpellType = SpellType.Any
    Private _iPlayerAttribute As PlayerAttributeType = PlayerAttributeType.None
    Private _iValue As Integer

    Public Property Type() As RequirementType
        Get
            Return Me._iType
        End Get
        Set(ByVal Value As RequirementType)
            Me._iType = Value
        End Set
    End Property

    Public Property ClassType() As PlayerClassType
        Get
            Return Me._iClassType
        End Get
        Set(ByVal Value As PlayerClassType)
            Me._iClassType = Value
        End Set
    End Property
    Public Property AttributeType() As PlayerAttributeType
        Get
            Return Me._iPlayerAttribute
        End Get
        Set(ByVal Value As PlayerAttributeType)
            Me._iPlayerAttribute = Value
        End Set
    End Property
    Public Property DamageType() As DamageType
        Get
            Return Me._iDamageType
        End Get
        Set(ByVal Value As DamageType)
            Me._iDamageType = Value
        End Set
    End Property

    Public Property CharacterStateType() As CharacterStateType
        Get
            Return Me._iCharacterState
        End Get
        Set(ByVal Value As CharacterStateType)
            Me._iCharacterState = Value
        End Set
    End Property

    Public Property SpellType() As SpellType
        Get
            Return Me._iSpellType
        End Get
        Set(ByVal Value As SpellType)
            Me._iSpellType = Value
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return Me._iValue
        End Get
        Set(ByVal Value As Integer)
            If Me._iValue <> Value Then
                Me._iValue = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Writes nothing when IsDefine is false. Otherwise it writes a single Requirement element. For
    ''' example, with only DamageType set and Value 3, the element holds a DamageType element and a
    ''' Value element containing "3".
    ''' </summary>
    Public Sub Write(ByVal writer As XmlWriter)
        If Me.IsDefine Then
            writer.WriteStartElement("Requirement")
            If Me._iClassType <> PlayerClassType.All Then writer.WriteElementString("Class", Me._iClassType.ToString)
            If Me._iDamageType <> DamageType.All Then writer.WriteElementString("DamageType", Me._iDamageType.ToString)
            If Me._iCharacterState <> CharacterStateType.None Then writer.WriteElementString("CharacterStateType", Me._iCharacterState.ToString)
            If Me._iSpellType <> SpellType.Any Then writer.WriteElementString("SpellType", Me._iSpellType.ToString)
            ' When an attribute is set, Value is nested under Attribute together with ID and a
            ' Name looked up from Database.PlayerAttribute. Read skips that Name.
            If _iPlayerAttribute <> PlayerAttributeType.None Then
                writer.WriteStartElement("Attribute")
                writer.WriteElementString("ID", _iPlayerAttribute.ToString)
                writer.WriteElementString("Name", Database.PlayerAttribute(_iPlayerAttribute).Name)
                writer.WriteElementString("Value", Me.Value.ToString)
                writer.WriteEndElement()
            Else
                ' When there is no attribute, a Value of zero is left out, and Read then keeps the
                ' existing Value, which is 0 on a new instance.
                If Me.Value <> 0 Then writer.WriteElementString("Value", Me.Value.ToString)
            End If
            writer.WriteEndElement()
        End If
    End Sub

    ''' <summary>
    ''' Loops until the Requirement end tag or the end of the file, acting on element names. Any
    ''' other node, including unknown elements, is passed one node at a time by reader.Read, so the
    ''' reader should start on or inside a Requirement element.
    ''' </summary>
    Public Sub Read(ByVal reader As XmlReader)
        Do While Not (reader.Name = "Requirement" AndAlso reader.NodeType = XmlNodeType.EndElement) AndAlso (reader.ReadState <> ReadState.EndOfFile)
            If reader.Name = "Class" AndAlso reader.NodeType = XmlNodeType.Element Then
                ' ReadElementString consumes the whole element, so no extra Read is needed here.
                ' Enum.Parse throws ArgumentException for text that does not name a member.
                Me.ClassType = CType(System.Enum.Parse(GetType(PlayerClassType), reader.ReadElementString), PlayerClassType)
            ElseIf reader.Name = "DamageType" AndAlso reader.NodeType = XmlNodeType.Element Then
                Me.DamageType = CType(System.Enum.Parse(GetType(DamageType), reader.ReadElementString), DamageType)
            ElseIf reader.Name = "CharacterStateType" AndAlso reader.NodeType = XmlNodeType.Element Then
                Me.CharacterStateType = CType(System.Enum.Parse(GetType(CharacterStateType), reader.ReadElementString), CharacterStateType)
            ElseIf reader.Name = "SpellType" AndAlso reader.NodeType = XmlNodeType.Element Then
                Me.SpellType = CType(System.Enum.Parse(GetType(SpellType), reader.ReadElementString), SpellType)
            ElseIf reader.Name = "Attribute" AndAlso reader.NodeType = XmlNodeType.Element Then
                ' The inner loop consumes the Attribute block up to its end tag, and its Name
                ' child falls to the Else branch and is skipped. The Attribute end tag is then
                ' passed by the outer loop's Else branch.
                Do While Not (reader.Name = "Attribute" AndAlso reader.NodeType = XmlNodeType.EndElement) AndAlso (reader.ReadState <> ReadState.EndOfFile)
                    If reader.Name = "ID" AndAlso reader.NodeType = XmlNodeType.Element Then
                        Me._iPlayerAttribute = CType(System.Enum.Parse(GetType(PlayerAttributeType), reader.ReadElementString), PlayerAttributeType)
                    ElseIf reader.Name = "Value" AndAlso reader.NodeType = XmlNodeType.Element Then
                        ' CInt throws when the text is not numeric.
                        Me.Value = CInt(reader.ReadElementString)
                    Else
                        reader.Read()
                    End If
                Loop
            ElseIf reader.Name = "Value" AndAlso reader.NodeType = XmlNodeType.Element Then
                Me.Value = CInt(reader.ReadElementString)
            Else
                reader.Read()
            End If
        Loop
        ' Moves past the Requirement end tag so the caller continues at the following node.
        reader.Read()
    End Sub


    ''' <summary>
    ''' Copies all seven fields, including Type, so unlike a Write and Read round trip the clone
    ''' keeps Type.
    ''' </summary>
    Public Function Clone() As Requirement
        Dim loReq As New Requirement
        loReq.AttributeType = Me.AttributeType
        loReq.CharacterStateType = Me.CharacterStateType
        loReq.ClassType = Me.ClassType
        loReq.DamageType = Me.DamageType
        loReq.SpellType = Me.SpellType
        loReq.Type = Me.Type
        loReq.Value = Me.Value
        Return loReq
    End Function
    Public ReadOnly Property IsDefine() As Boolean
        Get
            ' True when any of the four filters differs from its default, or when an attribute is
            ' set, and Value alone never makes it true. For example, all filters at their defaults
            ' with AttributeType set gives Not(True) OrElse True, which is True.
            Return Not ((Me._iClassType = PlayerClassType.All) AndAlso (Me._iDamageType = DamageType.All) AndAlso (Me._iCharacterState = CharacterStateType.None) AndAlso (Me._iSpellType = SpellType.Any)) OrElse (_iPlayerAttribute <> PlayerAttributeType.None)
        End Get
    End Property
End Class
