' Holds one playlist entry's guid, path, mark and lock flags, and index.
Imports System.Windows.Forms
Public Class clsPlayListRecord
    Public m_sGuid As String
    Public m_sPath As String
    Public m_bMark As Boolean
    Public m_bLock As Boolean
    Public m_nIndex As Integer

    ''' <summary>
    ''' Only the path, guid and index are stored, so m_bMark and m_bLock stay False.
    ''' </summary>
    Public Sub New(ByVal sGuid As String, ByVal sPath As String, ByVal bMark As Boolean, ByVal bLock As Boolean, ByRef row As DataGridViewRow, ByVal nIndex As Integer)
        m_sPath = sPath
        m_sGuid = sGuid
        m_nIndex = nIndex
    End Sub
End Class
