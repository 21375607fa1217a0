Option Explicit On
''' <summary>
''' Map declares no members, so its instances hold no state of their own.
''' </summary>
Public Class Map

End Class
