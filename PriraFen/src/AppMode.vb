''' <summary>
''' Flag values for the active modes: Account and Teams combine with Or, and None is the value with
''' no bits set.
''' </summary>
<Flags()> _
Public Enum AppMode
	None = 0
	Account = 1
	Teams = 2
End Enum
