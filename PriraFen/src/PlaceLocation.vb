''' <summary>
''' Pairs a place code with integer X and Y coordinates. The code is resolved to a Place through
''' Database each time Place is read, and the coordinates are also exposed as a Point and as a
''' display string.
''' </summary>
Public Class PlaceLocation

	Private _sCode As String
	Private _iX As Integer
	Private _iY As Integer

	Public Sub New()
	End Sub

	Public Sub New(ByVal vsPlaceCode As String, ByVal vix As Integer, ByVal viy As Integer)
		Code = vsPlaceCode
		X = vix
		Y = viy
	End Sub

	Public Property Code() As String
		Get
			Return _sCode
		End Get
		Set(ByVal Value As String)
			_sCode = Value
		End Set
	End Property

	Public ReadOnly Property Place() As Place
		Get
			' Nothing is cached, so a changed Code takes effect on the next read.
			Return Database.Place(Code)
		End Get
	End Property

	<System.ComponentModel.DefaultValue(0)> _
	Public Property X() As Integer
		Get
			Return _iX
		End Get
		Set(ByVal Value As Integer)
			_iX = Value
		End Set
	End Property


	<System.ComponentModel.DefaultValue(0)> _
	Public Property Y() As Integer
		Get
			Return _iY
		End Get
		Set(ByVal Value As Integer)
			_iY = Value
		End Set
	End Property

	Public ReadOnly Property Position() As System.Drawing.Point
		Get
			Return New System.Drawing.Point(X, Y)
		End Get
	End Property

	Public ReadOnly Property Display() As String
		Get
			' For example, code "K" at 3,4 gives "K (3,4)".
			Return Code & " (" & CStr(X) & "," & CStr(Y) & ")"
		End Get
	End Property

End Class
