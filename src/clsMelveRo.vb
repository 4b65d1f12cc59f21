' Passes the connection string, user id, password and query into shared fields of
' NorvivexMediaPlayerUC and the security manager, and chooses an archive server name. It then
' shows frmMain modally. Init must run before frmMain loads, because the form reads those shared
' fields.
Imports System.Windows.Forms
Public Class clsMelveRo
    Sub Main(ByVal sConnection As String, ByVal iUserId As Integer, ByVal sPassword As String, ByVal sQuery As String)
        Init(sConnection, iUserId, sPassword, sQuery)
        Dim obj As New frmMain
        ' ShowDialog blocks until the form closes.
        obj.ShowDialog()
    End Sub
    Public Sub Init(ByVal sConnectionString As String, ByVal iUserId As Integer, ByVal sPassword As String, ByVal sQuery As String)
        Dim objTelsaoffline As NorvivexCoDataBaseManagement.clsNorvivexOfflineGeneralSetting
        Dim TelsaoflineGeneralSetting As NorvivexCoDataBaseManagement.clsNorvivexOfflineGeneralSetting.TGeneralSetting
        NorvivexSecurityManager.clsSQLConnection.sConnectionString = sConnectionString
        ' The builder parses the connection string so that its DataSource can serve as the SQL
        ' server name.
        Dim sqlConnStrBuilder As New SqlClient.SqlConnectionStringBuilder(sConnectionString)
        objTelsaoffline = New NorvivexCoDataBaseManagement.clsNorvivexOfflineGeneralSetting
        TelsaoflineGeneralSetting = objTelsaoffline.GetGeneralSetting(sConnectionString)

        NorvivexMediaPlayerUC.sSqlServerName = sqlConnStrBuilder.DataSource


        If TelsaoflineGeneralSetting.ServerName.ToUpper = "(LOCAL)" OrElse TelsaoflineGeneralSetting.ServerName = "" OrElse TelsaoflineGeneralSetting.ServerIP.Contains("127.0.0.1") Then
            NorvivexMediaPlayerUC.sArchiveServerName = NorvivexMediaPlayerUC.sSqlServerName
        Else
            NorvivexMediaPlayerUC.sArchiveServerName = TelsaoflineGeneralSetting.ServerName
        End If


        NorvivexMediaPlayerUC.iUserId = iUserId
        NorvivexMediaPlayerUC.sPassword = sPassword
        NorvivexMediaPlayerUC.sQuery = sQuery
    End Sub


End Class
