''' <summary>
''' Pairs one place with one NPC in public fields and sorts such pairs. The comparer casts both
''' arguments to PlaceNpc and compares NPC types, then place names. A missing place is logged and
''' counted as equal. Any other failure is logged and rethrown, such as an argument that is not a
''' PlaceNpc or a pair whose Npc is Nothing.
''' </summary>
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
        Dim oPlaceNpc1 As PlaceNpc = Nothing
        Dim oPlaceNpc2 As PlaceNpc = Nothing
        Try
            oPlaceNpc1 = CType(x, PlaceNpc)
            oPlaceNpc2 = CType(y, PlaceNpc)

            If oPlaceNpc1.Npc.Type <> oPlaceNpc2.Npc.Type Then
                ' Enum values are subtracted, so types valued 1 and 3 give -2. Only the sign
                ' matters to a sorter.
                Return oPlaceNpc1.Npc.Type - oPlaceNpc2.Npc.Type
            Else
                ' Verify that the place is valid
                If oPlaceNpc1.Place Is Nothing Then
                    ' Logging error
                    LogFile.Log(String.Format("Error in PlaceNpcComparer. Empty place for npc {0}", oPlaceNpc1.Npc.Name), _
                        New ArgumentNullException)
                    ' A missing place counts as equal, so the sort goes on after logging instead
                    ' of stopping.
                    Return 0
                ElseIf oPlaceNpc2.Place Is Nothing Then
                    ' Logging error
                    LogFile.Log(String.Format("Error in PlaceNpcComparer. Empty place for npc {0}", oPlaceNpc2.Npc.Name), _
                        New ArgumentNullException)
                    Return 0
                Else
                    ' Passing True makes the comparison ignore case under the current culture.
                    Return String.Compare(oPlaceNpc1.Place.Name, oPlaceNpc2.Place.Name, True)
                End If
            End If
        Catch Exp As Exception
            If Not oPlaceNpc1 Is Nothing AndAlso Not oPlaceNpc2 Is Nothing Then
                ' Both casts succeeded, so the entry names each pair's NPC and writes Nothing
                ' where a pair has none.
                LogFile.Log(String.Format("Error in PlaceNpcComparer for PlaceNpc {0} and {1}", _
                    If(oPlaceNpc1.Npc Is Nothing, "Nothing", oPlaceNpc1.Npc.Name), If(oPlaceNpc2.Npc Is Nothing, "Nothing", oPlaceNpc2.Npc.Name)), Exp)
            Else
                ' A cast failed or an argument was Nothing, so the entry names the type of
                ' whichever pair was set.
                LogFile.Log(String.Format("Error in PlaceNpcComparer for empty PlaceNpc {0} and {1}", _
                    If(oPlaceNpc1 Is Nothing, "Nothing", oPlaceNpc1.GetType.ToString), _
                    If(oPlaceNpc2 Is Nothing, "Nothing", oPlaceNpc2.GetType.ToString)), Exp)
            End If
            ' A bare Throw keeps the original stack trace, so the whole sort fails after the entry
            ' is written.
            Throw
        End Try
    End Function

End Class
