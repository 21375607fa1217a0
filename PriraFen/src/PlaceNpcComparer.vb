Public Class PlaceNpc

#Region " Member variables - public "
    Public Place As Place
    Public Npc As Npc
#End Region  ' Member variables - public

End Class

''' <summary>
''' Orders by Npc.Type first, then by place name ignoring case.
''' </summary>
Public Class PlaceNpcComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim oNpc1 As PlaceNpc = Nothing
        Dim oNpc2 As PlaceNpc = Nothing
        Try
            ' A non-PlaceNpc argument throws here. The Catch logs it and rethrows it.
            oNpc1 = CType(x, PlaceNpc)
            oNpc2 = CType(y, PlaceNpc)

            If oNpc1.Npc.Type <> oNpc2.Npc.Type Then
                ' Only the sign of the result matters, and it follows the order of the type
                ' values.
                Return oNpc1.Npc.Type - oNpc2.Npc.Type
            Else
                ' Verify that the place is valid
                If oNpc1.Place Is Nothing Then
                    ' Logging error
                    LogFile.Log(String.Format("Error in PlaceNpcComparer. Empty place for npc {0}", oNpc1.Npc.Name), _
                        New ArgumentNullException)
                    ' A missing place counts as equal, so the sort goes on after logging instead
                    ' of stopping.
                    Return 0
                ElseIf oNpc2.Place Is Nothing Then
                    ' Logging error
                    LogFile.Log(String.Format("Error in PlaceNpcComparer. Empty place for npc {0}", oNpc2.Npc.Name), _
                        New ArgumentNullException)
                    Return 0
                Else
                    Return String.Compare(oNpc1.Place.Name, oNpc2.Place.Name, True)
                End If
            End If
        Catch Exp As Exception
            ' Either variable is Nothing only when its cast failed or the argument itself was
            ' Nothing.
            If Not oNpc1 Is Nothing AndAlso Not oNpc2 Is Nothing Then
                LogFile.Log(String.Format("Error in PlaceNpcComparer for PlaceNpc {0} and {1}", _
                    If(oNpc1.Npc Is Nothing, "Nothing", oNpc1.Npc.Name), If(oNpc2.Npc Is Nothing, "Nothing", oNpc2.Npc.Name)), Exp)
            Else
                LogFile.Log(String.Format("Error in PlaceNpcComparer for empty PlaceNpc {0} and {1}", _
                    If(oNpc1 Is Nothing, "Nothing", oNpc1.GetType.ToString), _
                    If(oNpc2 Is Nothing, "Nothing", oNpc2.GetType.ToString)), Exp)
            End If
            ' Throw without an argument keeps the original stack trace.
            Throw
        End Try
    End Function

End Class
