Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' This reads the shared values set by clsMelveRo.Init; any exception is caught and
            ' the form stays open.
            NorvivexMediaPlayerUC1.Init(NorvivexSecurityManager.clsSQLConnection.sConnectionString, NorvivexMediaPlayerUC.iUserId, NorvivexMediaPlayerUC.sPassword, NorvivexMediaPlayerUC.sQuery)
        Catch ex As Exception
        End Try
    End Sub
End Class
