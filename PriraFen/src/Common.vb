''' <summary>
''' Holds only shared helpers.
''' </summary>
Public Class Common
    ''' <summary>
    ''' The private constructor stops instantiation; every member is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Const FILE_EXTENTION As String = ".aspx"
    ''' <summary>
    ''' Thirteen slots for ranks 0 to 12, all zero until the AttributeCost getter fills them.
    ''' </summary>
    Private Shared _oAttributeCost(12) As Integer

    Public Shared Function SpaceString(ByVal vsInput As String) As String
        Dim vCar As Char
        Dim oOut As New System.Text.StringBuilder

        ' A space goes before every uppercase letter except the first character, so "HelloWorld"
        ' gives "Hello World" and "ABC" gives "A B C".
        For Each vCar In vsInput.ToCharArray
            If Char.IsUpper(vCar) Then
                If oOut.Length > 0 Then oOut.Append(" "c)
            End If
            oOut.Append(vCar)
        Next

        Return oOut.ToString
    End Function
    Public Shared Function CleanName(ByVal vsInput As String) As String
        ' Spaces, apostrophes and double quotes are removed, e.g. "Don't Panic" becomes
        ' "DontPanic".
        Dim oOut As New System.Text.StringBuilder(vsInput)
        oOut.Replace(" ", String.Empty)
        oOut.Replace("'", String.Empty)
        oOut.Replace("""", String.Empty)
        Return oOut.ToString
    End Function
    Public Shared Function CleanNumber(ByVal vsInput As String) As Integer
        Dim vCar As Char
        Dim oOut As New System.Text.StringBuilder()

        ' Digits are kept wherever they occur and joined, so "a1-2b3" gives 123 and a minus sign
        ' is lost; more digits than Integer can hold make CInt throw OverflowException.
        For Each vCar In vsInput.ToCharArray
            If Char.IsDigit(vCar) Then oOut.Append(vCar)
        Next
        ' Input with no digits, including an empty string, yields 0 instead of a conversion error.
        If oOut.Length = 0 Then
            Return 0
        Else
            Return CInt(oOut.ToString)
        End If
    End Function
    Public Shared Function RemoveDotXml(ByVal vsFileName As String) As String
        ' The search is case-insensitive and cuts at the first ".xml", so "Pack.XML" gives "Pack";
        ' a name without it makes IndexOf return -1 and Substring throw
        ' ArgumentOutOfRangeException.
        Return vsFileName.Substring(0, vsFileName.ToLower.IndexOf(".xml"))
    End Function
    Public Shared Function WebName(ByVal vsInput As String) As String
        Dim oOut As New System.Text.StringBuilder(vsInput)
        ' Spaces become hyphens, and apostrophes, exclamation marks and double quotes are dropped,
        ' so "Don't Stop!" gives "Dont-Stop"; CharacterState.Url builds its page name from this.
        oOut.Replace(" ", "-")
        oOut.Replace("'", String.Empty)
        oOut.Replace("!", String.Empty)
        oOut.Replace("""", String.Empty)
        Return oOut.ToString
    End Function
    Public Shared Function FileNameReplaceInvalidChar(ByVal vsFileName As String) As String
        Dim sInvalidChar As String = "\/?:<>|*"""
        Dim cCar As Char
        ' Each of \ / ? : < > | * and the double quote becomes an underscore, so "en/us:1" gives
        ' "en_us_1".
        For Each cCar In sInvalidChar
            vsFileName = vsFileName.Replace(cCar, "_"c)
        Next
        Return vsFileName
    End Function
    Public Shared Function SkillTypeToString(ByVal voSkillType As SkillType) As String
        ' Only seven types get hand-written text; every other value, whether listed below or not,
        ' falls back to the enum member name.
        Select Case voSkillType
            Case SkillType.AxeAttack : Return "Axe attack"
            Case SkillType.BowAttack : Return "Bow attack"
            Case SkillType.HammerAttack : Return "HammerAttack"
            Case SkillType.MeleeAttack : Return "Melee Attack"
            Case SkillType.NatureRitual : Return "Nature ritual"
            Case SkillType.PetAttack : Return "Pet attack"
            Case SkillType.SwordAttack : Return "Sword attact"

            Case SkillType.BindingRitual, SkillType.DualAttack, SkillType.Glyph, SkillType.Hex, _
                SkillType.LeadAttack, SkillType.None, _
                SkillType.OffHandAttack, SkillType.Preparation, SkillType.Signet, _
                SkillType.Skill, SkillType.Spell, SkillType.Stance
                Return voSkillType.ToString()
            Case Else : Return voSkillType.ToString()
        End Select
    End Function
    Private Shared Sub _InitAttributeCost()
        ' Entry n is the total cost to reach rank n.
        _oAttributeCost(0) = 0
        ' Raising a rank from 9 to 12 costs 97 - 48 = 49, and each single step costs more than the
        ' one before, from 1 up to 20.
        _oAttributeCost(1) = 1
        _oAttributeCost(2) = 3
        _oAttributeCost(3) = 6
        _oAttributeCost(4) = 10
        _oAttributeCost(5) = 15
        _oAttributeCost(6) = 21
        _oAttributeCost(7) = 28
        _oAttributeCost(8) = 37
        _oAttributeCost(9) = 48
        _oAttributeCost(10) = 61
        _oAttributeCost(11) = 77
        _oAttributeCost(12) = 97
    End Sub
    Shared ReadOnly Property AttributeCost() As Integer()
        Get
            ' The last entry is 0 only before _InitAttributeCost has run, so the table is filled
            ' on the first read.
            If _oAttributeCost(_oAttributeCost.Length - 1) = 0 Then _InitAttributeCost()
            ' The shared array itself is returned, so writing into it changes the table for every
            ' caller.
            Return _oAttributeCost
        End Get
    End Property
    ''' <summary>
    ''' Gives 5 points per level up to level 10, 10 per level up to 15, and 15 per level up to 20.
    ''' Any level outside 1 to 20 throws.
    ''' </summary>
    Shared ReadOnly Property AttributePoint(ByVal viLevel As Integer) As Integer
        Get
            ' Level 12 gives 45 + 2 × 10 = 65, and level 16 gives 95 + 15 = 110.
            Select Case viLevel
                Case 1 : Return 0
                Case 2 : Return 5
                Case 3 : Return 10
                Case 4 : Return 15
                Case 5 : Return 20
                Case 6 : Return 25
                Case 7 : Return 30
                Case 8 : Return 35
                Case 9 : Return 40
                Case 10 : Return 45
                Case 11 : Return 55
                Case 12 : Return 65
                Case 13 : Return 75
                Case 14 : Return 85
                Case 15 : Return 95
                Case 16 : Return 110
                Case 17 : Return 125
                Case 18 : Return 140
                Case 19 : Return 155
                Case 20 : Return 170
                Case Else : Throw New ArgumentOutOfRangeException("invalid character level: " & viLevel)
            End Select
        End Get
    End Property
End Class
