Option Explicit On
''' <summary>
''' Declares no members, so instances hold no state.
''' </summary>
Public Class Map

End Class
