''' <summary>
''' On form load, passes the configured connection string and a fixed query to clsMelveRo.Main.
''' </summary>
Public Class frmTest

  Private Sub frmTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim st As New clsMelveRo
    ' The last argument joins a SELECT statement and the table name with a pipe.
    st.Main(My.Settings.ConnectionString, 1, "", _
            "Select callId From OfflineCallInfo_13880427124633  where callid='4adbd569-4632-4db9-a0cb-07c35b01f59f' or callid ='a59958dd-0ebf-4602-abd0-0e3f56214d49'|OfflineCallInfo_13880427124633")
  End Sub
End Class
