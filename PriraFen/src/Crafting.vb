' Holds an item's crafting cost, made of a gold amount plus quantities keyed by material code, and
' moves that cost to and from XML. Write emits a Crafting element only when IsDefine is true. Read
' consumes the same layout, with Type and Quantity pairs listed flat inside one Material element,
' so the two methods must change together. The indexer, Write and Clone all work through the same
' hashtable.
Imports System.Xml
#Region "Crafting"
Public Class Crafting
	Implements ICloneable

	Public Const XML_CRAFTING As String = "Crafting"
	Private Const XML_GOLD As String = "Gold"
	Private Const XML_MATERIAL As String = "Material"
	Private Const XML_TYPE As String = "Type"
	Private Const XML_QUANTITY As String = "Quantity"

	Private _iGold As Integer
	''' <summary>
	''' Maps material code to quantity; Hashtable keys are unique, so each code has one entry and
	''' setting it again overwrites it.
	''' </summary>
	Private _oMaterials As New Hashtable

	Public Property Gold() As Integer
		Get
			Return _iGold
		End Get
		Set(ByVal Value As Integer)
			_iGold = Value
		End Set
	End Property

	Public ReadOnly Property Materials() As Collections.ICollection
		Get
			Return _oMaterials.Keys
		End Get
	End Property

	Default Public Property Material(ByVal vsCode As String) As Integer
		Get
			' An unknown code reads as 0 instead of throwing, and reading does not add the key.
			If _oMaterials.ContainsKey(vsCode) Then
				Return _oMaterials.Item(vsCode)
			Else
				Return 0
			End If
		End Get
		Set(ByVal Value As Integer)
			' Assigning any value, even 0, adds the key, which makes IsDefine true from then on.
			If _oMaterials.ContainsKey(vsCode) Then
				_oMaterials(vsCode) = Value
			Else
				_oMaterials.Add(vsCode, Value)
			End If
		End Set
	End Property

	Public ReadOnly Property IsDefine() As Boolean
		Get
			Return Gold <> 0 OrElse _oMaterials.Count > 0
		End Get
	End Property

	Public Sub Write(ByVal writer As XmlWriter)
		If Me.IsDefine Then
			writer.WriteStartElement(XML_CRAFTING)
			writer.WriteElementString(XML_GOLD, _iGold.ToString)
			If _oMaterials.Count > 0 Then
				writer.WriteStartElement(XML_MATERIAL)
				Dim sCode As String
				Dim iQuantity As Integer
				' Hashtable enumeration order is not fixed, so materials can come out in any
				' order; each Type is written directly before its Quantity.
				For Each sCode In _oMaterials.Keys
					writer.WriteElementString(XML_TYPE, sCode)
					iQuantity = _oMaterials.Item(sCode)
					writer.WriteElementString(XML_QUANTITY, iQuantity.ToString)
				Next
				writer.WriteEndElement()
			End If
			writer.WriteEndElement()
		End If
	End Sub

	Public Sub Read(ByVal reader As XmlReader)
		Dim sCode As String
		' The reader must be at or inside the Crafting element; the loop runs until that element's
		' end tag and steps over nodes it does not handle.
		While reader.Name <> XML_CRAFTING OrElse reader.NodeType <> XmlNodeType.EndElement
			If reader.Name = XML_GOLD AndAlso reader.NodeType = XmlNodeType.Element Then
				_iGold = CInt(reader.ReadElementString)
			ElseIf reader.Name = XML_MATERIAL AndAlso reader.NodeType = XmlNodeType.Element Then
				While reader.Name <> XML_MATERIAL OrElse reader.NodeType <> XmlNodeType.EndElement
					If reader.Name = XML_TYPE AndAlso reader.NodeType = XmlNodeType.Element Then
						' Each Quantity is stored under the most recent Type read before it, so a
						' Type must precede its Quantity, as Write emits them.
						sCode = reader.ReadElementString
					ElseIf reader.Name = XML_QUANTITY AndAlso reader.NodeType = XmlNodeType.Element Then
						Me.Material(sCode) = CInt(reader.ReadElementString)
					Else
						reader.Read()
					End If
				End While
			Else
				reader.Read()
			End If
		End While
		' Steps past the Crafting end tag so the caller resumes on the following node.
		reader.Read()
	End Sub

	Public Function Clone() As Object Implements ICloneable.Clone
		' Copies the gold and every material entry into a new cost, so later edits to one do not
		' change the other.
		Dim oCrafting As New Crafting
		oCrafting.Gold = Gold
		Dim sCode As String
		For Each sCode In Materials
			oCrafting.Material(sCode) = Material(sCode)
		Next
		Return oCrafting
	End Function
End Class
#End Region
