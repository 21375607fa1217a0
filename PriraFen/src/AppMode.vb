''' <summary>
''' Flags enum: Account and Teams may be combined, and None means neither bit is set.
''' </summary>
<Flags()> _
Public Enum AppMode
	None = 0
	Account = 1
	Teams = 2
End Enum
