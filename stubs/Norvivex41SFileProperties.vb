' Stand-in for the maker's Norvivex41SFileProperties library, which can't be had: the archive's
' path rules for real, and a plain window in place of the maker's file-properties window.
Namespace Norvivex41SFileProperties
    Public Class clsFileInfo
        Public Shared m_sServerName As String

        ''' <summary>
        ''' A path stored in the database is a path on the archive server: kept as it is when that
        ''' server is this machine, else reached through the server's administrative share.
        ''' </summary>
        Public Shared Function GetFilePath(ByVal sPath As String) As String
            Dim sServer As String = If(m_sServerName, "").Split(","c)(0).Split("\"c)(0).Trim()
            Dim local() As String = {"", "(local)", ".", "localhost", "127.0.0.1", Environment.MachineName}
            If Array.Exists(local, Function(s) String.Equals(s, sServer, StringComparison.OrdinalIgnoreCase)) Then Return sPath
            If sPath.Length > 2 AndAlso sPath(1) = ":"c Then Return "\\" & sServer & "\" & sPath(0) & "$" & sPath.Substring(2)
            Return sPath
        End Function

        ''' <summary>Whether the file exists and can be read.</summary>
        Public Shared Function GetCheckedPath(ByVal sPath As String, ByVal sServerName As String) As Boolean
            Try
                Using f As New FileStream(sPath, FileMode.Open, FileAccess.Read)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    Public Class clsNorvivex41SFileProperties
        ''' <summary>Shows the call it was asked about.</summary>
        Public Sub Main(ByVal sConnection As String, ByVal iUserId As Integer, ByVal sPassword As String, ByVal sCallId As String)
            Dim frm As New Form With {.Text = "File Properties", .Name = "frmFileProperties"}
            frm.Controls.Add(New Label With {.Text = "Call: " & sCallId, .Dock = DockStyle.Fill})
            frm.Show()
        End Sub
    End Class
End Namespace
