' Stand-in for the maker's NorvivexSecurityManager library, which can't be had: only the members
' that MelveRo calls. The connection works against the database for real.
Namespace NorvivexSecurityManager
    Public Class clsSQLConnection
        Public Shared sConnectionString As String

        ''' <summary>Makes the connection from sConnectionString when con is Nothing, opens it when it is closed.</summary>
        Public Function SimpleConnectToDB(ByRef con As SqlConnection) As SqlConnection
            If con Is Nothing Then con = New SqlConnection(sConnectionString)
            If con.State = ConnectionState.Closed Then con.Open()
            Return con
        End Function
    End Class

    Public Class clsSecurityManager
        Private m_iUserId As Integer

        ''' <summary>Takes the user that the player runs for.</summary>
        Public Sub InitUsers(ByVal iUserId As Integer)
            m_iUserId = iUserId
        End Sub
    End Class
End Namespace
