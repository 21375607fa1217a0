' Gathers shared look-and-feel and utility code for the forms: fixed colours, fonts and rarity
' brushes, a routine that restyles a form's controls by their exact type, one that shows or hides
' them all, and an error logger that appends to trace.log beside the executable. The colour and
' font fields are Shared and are read by SetFormBaseColor, so every form styled this way gets the
' same instances. InitPlayerQuests marks two quest flags on a player as done.
Imports PriraFen

Public Class [Global]
#Region " Color "
    Public Shared BackColorApp As System.Drawing.Color = Drawing.Color.FromArgb(58, 58, 58)
    Public Shared BorderColorApp As System.Drawing.Color = Drawing.Color.FromArgb(59, 70, 88)

    Public Shared TitleColorApp As System.Drawing.Color = Drawing.Color.FromArgb(0, 62, 123)

    Public Shared BackColorBox As System.Drawing.Color = Drawing.Color.FromArgb(61, 88, 119)
    Public Shared TextBoxColor As System.Drawing.Color = Drawing.Color.FromArgb(38, 58, 82)

    Public Shared ListBoxSelectItemColor As System.Drawing.Color = Drawing.Color.FromArgb(64, 143, 200)

    ''' <summary>
    ''' These Font objects are created once and shared by every control that receives them, so no
    ''' caller should dispose them.
    ''' </summary>
    Public Shared LabelTitleFont As New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Public Shared LabelTitleBigFont As New System.Drawing.Font("Arial Unicode MS", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Public Shared LabelTitleBigUnderlineFont As New System.Drawing.Font("Arial Unicode MS", 10.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Public Shared LabelTextFont As New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Public Shared LabelTextFontBold As New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Public Shared FontSmall As New System.Drawing.Font("Arial Unicode MS", 7!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

    Private Shared _EquipmentWhite As System.Drawing.Brush = Drawing.Brushes.White
    Private Shared _EquipmentBlue As System.Drawing.Brush = New System.Drawing.SolidBrush(Drawing.Color.FromArgb(152, 238, 255))
    Private Shared _EquipmentPurple As System.Drawing.Brush = New System.Drawing.SolidBrush(Drawing.Color.FromArgb(170, 136, 221))
    Private Shared _EquipmentGold As System.Drawing.Brush = New System.Drawing.SolidBrush(Drawing.Color.FromArgb(255, 204, 85))
    Private Shared _EquipmentGreen As System.Drawing.Brush = New System.Drawing.SolidBrush(Drawing.Color.FromArgb(51, 204, 51))

    ''' <summary>
    ''' Maps each of five rarity values to its brush. Any other value falls out of the Select with
    ''' no Return, so the property yields Nothing and callers drawing with it need one of the listed
    ''' rarities.
    ''' </summary>
    Public Shared ReadOnly Property EquipmentColor(ByVal viRarety As RaretyType) As Drawing.Brush
        Get
            Select Case viRarety
                Case RaretyType.White : Return _EquipmentWhite
                Case RaretyType.Blue : Return _EquipmentBlue
                Case RaretyType.Purple : Return _EquipmentPurple
                Case RaretyType.Gold : Return _EquipmentGold
                Case RaretyType.Green : Return _EquipmentGreen
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Only the controls directly in the given collection are styled. Controls nested inside a
    ''' container keep their own colours unless the caller also passes that container's Controls.
    ''' </summary>
    Public Shared Sub SetFormBaseColor(ByVal voControls As Windows.Forms.Control.ControlCollection)
        For Each oControl As System.Windows.Forms.Control In voControls
            ' GetType.Equals matches the exact class, so a control derived from Label or TextBox
            ' is skipped rather than styled.
            If oControl.GetType.Equals(GetType(Windows.Forms.Label)) OrElse oControl.GetType.Equals(GetType(Windows.Forms.CheckBox)) _
            OrElse oControl.GetType.Equals(GetType(Windows.Forms.GroupBox)) OrElse oControl.GetType.Equals(GetType(Windows.Forms.RadioButton)) Then
                oControl.ForeColor = Drawing.Color.White
                oControl.BackColor = BackColorBox
                oControl.Font = LabelTextFont
            ElseIf oControl.GetType.Equals(GetType(Windows.Forms.TextBox)) OrElse oControl.GetType.Equals(GetType(Windows.Forms.NumericUpDown)) _
            OrElse oControl.GetType.Equals(GetType(Windows.Forms.ListBox)) OrElse oControl.GetType.Equals(GetType(Windows.Forms.ComboBox)) _
            OrElse oControl.GetType.Equals(GetType(Windows.Forms.Button)) Then
                oControl.ForeColor = Drawing.Color.White
                oControl.BackColor = TextBoxColor
                oControl.Font = LabelTextFont
            End If
        Next
    End Sub

    ''' <summary>
    ''' Like SetFormBaseColor, this reaches direct children only.
    ''' </summary>
    Public Shared Sub SetFormControlVisible(ByVal voControls As Windows.Forms.Control.ControlCollection, ByVal vbVisible As Boolean)
        For Each oControl As System.Windows.Forms.Control In voControls
            oControl.Visible = vbVisible
        Next
    End Sub

    Public Shared Sub LogError(ByVal vsMessages As String, ByVal voEx As Exception)
        Dim oStream As System.IO.StreamWriter = Nothing

        ' Any failure while writing is swallowed so logging never throws into the caller.
        Try
            ' The second argument True appends, so earlier entries stay and each call adds one
            ' block.
            oStream = New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & "/trace.log", True)
            oStream.WriteLine(ControlChars.CrLf & " ------------------------------------------- ")
            ' Invariant culture keeps the timestamp format the same whatever the user's regional
            ' settings.
            oStream.WriteLine(Date.Now.ToString(System.Globalization.CultureInfo.InvariantCulture))
            If Not IsNothing(vsMessages) Then
                oStream.WriteLine(vsMessages)
            End If
            oStream.WriteLine(voEx.Message)
            oStream.WriteLine(voEx.StackTrace)
        Catch ex2 As Exception
        Finally
            If Not IsNothing(oStream) Then
                oStream.Close()
            End If
        End Try

        ' The recursion runs after the writer is closed, so each inner exception is appended as
        ' its own block headed "Inner Exception", down the whole chain.
        If Not voEx.InnerException Is Nothing Then
            LogError("Inner Exception", voEx.InnerException)
        End If
    End Sub

    Public Shared Sub InitPlayerQuests(ByVal voPlayer As Player)
        voPlayer.QuestSecondaryJobChange = True
        voPlayer.QuestForgottenOneCompleted = True
    End Sub
End Class
