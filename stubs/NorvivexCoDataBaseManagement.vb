' Stand-in for the maker's NorvivexCoDataBaseManagement library, which can't be had: only the
' members that MelveRo calls, reading and writing the recorder's database for real.
Namespace NorvivexCoDataBaseManagement
    Public Class clsNorvivexOfflineGeneralSetting
        Public Class TGeneralSetting
            Public ServerName As String = ""
            Public ServerIP As String = ""
        End Class

        ''' <summary>The recorder's general setting; empty strings when none is stored.</summary>
        Public Function GetGeneralSetting(ByVal sConnectionString As String) As TGeneralSetting
            Dim gs As New TGeneralSetting
            Using con As New SqlConnection(sConnectionString), cmd As New SqlCommand("Select ServerName, ServerIP From OfflineGeneralSetting", con)
                con.Open()
                Using r As SqlDataReader = cmd.ExecuteReader()
                    If r.Read() Then
                        If Not r.IsDBNull(0) Then gs.ServerName = r.GetString(0)
                        If Not r.IsDBNull(1) Then gs.ServerIP = r.GetString(1)
                    End If
                End Using
            End Using
            Return gs
        End Function
    End Class

    Public Class clsPlayedLog
        Public Enum CallInfoActionType
            Play = 1
        End Enum

        ''' <summary>Writes one row of the played log; False when the insert fails.</summary>
        Public Function AddLog(ByVal iUserId As Integer, ByVal sCallId As String, Optional ByVal bOption As Boolean = False, _
                               Optional ByVal action As CallInfoActionType = CallInfoActionType.Play, Optional ByVal oExtra As Object = Nothing) As Boolean
            Try
                Using con As New SqlConnection(NorvivexSecurityManager.clsSQLConnection.sConnectionString), _
                      cmd As New SqlCommand("Insert Into PlayedLog (UserId, CallId, ActionType, ActionTime) Values (@UserId, @CallId, @ActionType, @ActionTime)", con)
                    cmd.Parameters.AddWithValue("@UserId", iUserId)
                    cmd.Parameters.AddWithValue("@CallId", sCallId)
                    cmd.Parameters.AddWithValue("@ActionType", CInt(action))
                    cmd.Parameters.AddWithValue("@ActionTime", DateTime.Now)
                    con.Open()
                    Return cmd.ExecuteNonQuery() = 1
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace
