Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The SQL Server stand-in, audio files and the user's hand, for the tests.</summary>
Public Module TestKit
    Private m_sCs As String
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "melvero-tests-" & Process.GetCurrentProcess().Id)
    Public Const Table As String = "OfflineCallInfo_13880427124633"

    ''' <summary>The stand-in, started once on a free port with a new database.</summary>
    Public Function Cs() As String
        If m_sCs Is Nothing Then
            Directory.CreateDirectory(Dir)
            Dim l = SqlServer.Server.Start(0, Path.Combine(Dir, "test.db"))
            m_sCs = "Data Source=127.0.0.1," & CType(l.LocalEndpoint, Net.IPEndPoint).Port & ";Initial Catalog=telsaco;User ID=sa;Password=x;"
        End If
        Return m_sCs
    End Function

    ''' <summary>Runs T-SQL through the stand-in, with values as parameters @p0, @p1 ...</summary>
    Public Function Exec(ByVal sSql As String, ByVal ParamArray values() As Object) As Object
        Using con As New SqlConnection(Cs()), cmd As New SqlCommand(sSql, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Empty tables, one location (sFolder or Dir, archive "arc", card 1 channel 2) on server "srv".</summary>
    Public Sub Reset(Optional ByVal sFolder As String = Nothing)
        Exec("delete from OfflineLocation; delete from OfflineRecordServers; delete from OfflineChannel; delete from " & Table & "; delete from OfflineGeneralSetting; delete from PlayedLog;" &
             "insert into OfflineLocation values (1, @p0, 'arc', 1, 2); insert into OfflineRecordServers values (1, 'srv'); insert into OfflineChannel values (1)", If(sFolder, Dir & "/"))
    End Sub

    ''' <summary>A call row (IsMark NULL, PlayLock 1) and, unless bNoFile, its WAV file; returns the path the query builds.</summary>
    Public Function AddCall(ByVal sId As String, Optional ByVal nSeconds As Double = 5, Optional ByVal nSaveType As Integer = 2, Optional ByVal bNoFile As Boolean = False) As String
        Exec("insert into " & Table & " values (@p0, 1, 1, 1, @p0, @p1, NULL, 1)", sId, nSaveType)
        Dim sPath As String = Dir & "/arc\srv\card1channel2\" & sId & ".WAV"
        If Not bNoFile Then Wav(sPath, nSeconds)
        Return sPath
    End Function

    Public Sub Wav(ByVal sPath As String, ByVal nSeconds As Double)
        Dim n As Integer = CInt(8000 * nSeconds)
        sPath = sPath.Replace("\", "/")
        Directory.CreateDirectory(Path.GetDirectoryName(sPath))
        Using w As New BinaryWriter(File.Create(sPath))
            w.Write("RIFF".ToCharArray()) : w.Write(36 + n) : w.Write("WAVEfmt ".ToCharArray())
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write("data".ToCharArray()) : w.Write(n) : w.Write(Enumerable.Repeat(CByte(128), n).ToArray())
        End Using
    End Sub

    Public Function Query(ByVal ParamArray ids() As String) As String
        Return "select CallId from " & Table & " where CallId in ('" & String.Join("','", ids) & "')|" & Table
    End Function

    ''' <summary>Calls a protected On... method, as a user's click, scroll or key does.</summary>
    Public Sub Raise(ByVal c As Object, ByVal sMethod As String, Optional ByVal e As EventArgs = Nothing)
        c.GetType().GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {If(e, EventArgs.Empty)})
    End Sub

    Public Sub Click(ByVal c As Object)
        Raise(c, "OnClick")
    End Sub

    ''' <summary>Pumps messages until the condition holds or the time is up; returns the condition.</summary>
    Public Function Pump(ByVal until As Func(Of Boolean), Optional ByVal nMs As Integer = 3000) As Boolean
        Dim sw = Stopwatch.StartNew()
        While Not until() AndAlso sw.ElapsedMilliseconds < nMs
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return until()
    End Function

    ''' <summary>Runs the action while a timer answers the modal windows that open: message boxes are
    ''' closed and their texts returned, other modal windows go to the handler.</summary>
    Public Function Modal(ByVal act As Action, Optional ByVal other As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                       f.Close()
                                   ElseIf other IsNot Nothing AndAlso f.Modal Then
                                       other(f)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>A shown form holding the control, as frmMain or a host holds it.</summary>
    Public Function Hosted(Of T As {Control, New})() As T
        Dim c As New T
        Dim f As New Form
        f.Controls.Add(c)
        f.Show()
        Application.DoEvents()
        Return c
    End Function

    ''' <summary>NorvivexMediaPlayerUC hosted and opened on the calls of a query.</summary>
    Public Function Player(ByVal ParamArray ids() As String) As MelveRo.NorvivexMediaPlayerUC
        Dim uc = Hosted(Of MelveRo.NorvivexMediaPlayerUC)()
        Assert.Empty(Modal(Sub() uc.Init(Cs(), 1, "", Query(ids))))
        Return uc
    End Function

    ''' <summary>A playlist's file names in order.</summary>
    Public Function Paths(ByVal pl As IEnumerable(Of MelveRo.clsPlayListRecord)) As String()
        Return pl.Select(Function(r) r.m_sPath).ToArray()
    End Function
End Module

''' <summary>Each test's windows, and the players in them, are gone after it.</summary>
Public MustInherit Class UiTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub
End Class
