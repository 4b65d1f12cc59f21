' Stand-in for the GoldWave sound editor that the playlist's "Play with GoldWav" starts: it shows
' which file it was asked to open and its size.
Imports System.IO
Imports System.Windows.Forms

Module GoldWave
    Sub Main(ByVal args() As String)
        Dim sFile As String = If(args.Length > 0, args(0), "")
        Dim sSize As String
        Try
            Using f As New FileStream(sFile, FileMode.Open, FileAccess.Read)
                sSize = f.Length & " bytes"
            End Using
        Catch ex As Exception
            sSize = "not found"
        End Try
        Dim frm As New Form With {.Text = "GoldWave stand-in", .Width = 500, .Height = 120}
        frm.Controls.Add(New Label With {.Text = sFile & Environment.NewLine & sSize, .Dock = DockStyle.Fill})
        Application.Run(frm)
    End Sub
End Module
