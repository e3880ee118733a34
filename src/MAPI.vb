Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Simple MAPI: hands one message with its attachments to the desktop's mail client.
''' </summary>
Public Class MAPI

    ''' <summary>
    ''' Fields are laid out in sequence with ANSI strings, in the order MAPISendMail reads them.
    ''' Because it is a class, passing it ByVal to the import marshals a pointer to one unmanaged
    ''' copy.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Class MapiMessage
        Public ulReserved As Integer
        Public lpszSubject As String
        Public lpszNoteText As String
        Public lpszMessageType As String
        Public lpszDateReceived As String
        Public lpszConversationID As String
        Public flFlags As Integer
        ''' <summary>
        ''' lpOriginator and lpRecips stay zero and nRecipCount stays 0, so the message has no
        ''' sender or recipients. The user adds them in the dialog that MAPI_DIALOG opens.
        ''' </summary>
        Public lpOriginator As IntPtr
        Public nRecipCount As Integer
        Public lpRecips As IntPtr
        Public nFileCount As Integer
        ''' <summary>
        ''' Points to an unmanaged block of nFileCount MapiFileDesc records. SendMailPopup allocates
        ''' and fills it.
        ''' </summary>
        Public lpFiles As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Class MapiFileDesc
        Public ulReserved As Integer
        Public flFlags As Integer
        ''' <summary>
        ''' -1 tells the mail client not to place the attachment at a character position in the note
        ''' text.
        ''' </summary>
        Public nPosition As Integer = -1
        Public lpszPathName As String
        Public lpszFileName As String
        Public lpFileType As IntPtr
    End Class

    ''' <summary>
    ''' MAPISendMail returns 0 on success and a MAPI error code otherwise. SendMailPopup passes that
    ''' code back unchanged.
    ''' </summary>
    <DllImport("MAPI32.DLL", CharSet:=CharSet.Ansi)> _
    Private Shared Function MAPISendMail(ByVal lhSession As IntPtr, ByVal ulUIParam As IntPtr, ByVal lpMessage As MapiMessage, ByVal flFlags As Integer, ByVal ulReserved As Integer) As Integer
    End Function

    ''' <summary>
    ''' MAPI_LOGON_UI lets MAPI show a logon prompt when no session exists. MAPI_DIALOG shows the
    ''' compose window instead of sending at once.
    ''' </summary>
    Private Const MAPI_LOGON_UI As Integer = &H1
    Private Const MAPI_DIALOG As Integer = &H8

    Private m_Attachments As New List(Of String)

    Public Sub AddAttachment(ByVal strPath As String)
        ' Backslashes are turned into the platform separator, which on Windows leaves the path
        ' unchanged.
        m_Attachments.Add(strPath.Replace("\"c, Path.DirectorySeparatorChar))
    End Sub

    ''' <summary>
    ''' Opens the mail client's window with the message; returns the MAPI result (0 is success).
    ''' </summary>
    Public Function SendMailPopup(ByVal strSubject As String, ByVal strBody As String) As Integer
        Dim msg As New MapiMessage
        msg.lpszSubject = strSubject
        msg.lpszNoteText = strBody
        ' The unmanaged size of one record, used as the stride between records in lpFiles.
        Dim nSize As Integer = Marshal.SizeOf(GetType(MapiFileDesc))
        msg.nFileCount = m_Attachments.Count
        ' Math.Max(1, ...) keeps the allocation non-empty when there are no attachments, so
        ' FreeHGlobal always gets a real block. With nFileCount at 0 the client reads none of it.
        ' With 3 attachments the block is 3 * nSize bytes.
        msg.lpFiles = Marshal.AllocHGlobal(nSize * Math.Max(1, m_Attachments.Count))
        Try
            For i As Integer = 0 To m_Attachments.Count - 1
                Dim fileDesc As New MapiFileDesc
                fileDesc.lpszPathName = m_Attachments(i)
                fileDesc.lpszFileName = Path.GetFileName(m_Attachments(i))
                ' Record i is written at offset i * nSize. fDeleteOld is False because the block
                ' is fresh. StructureToPtr allocates ANSI copies of both strings, which the
                ' Finally block frees.
                Marshal.StructureToPtr(fileDesc, New IntPtr(msg.lpFiles.ToInt64() + i * nSize), False)
            Next
            ' Zero session and zero window handle: MAPI logs on for this one call, and the dialog
            ' has no parent window.
            Return MAPISendMail(IntPtr.Zero, IntPtr.Zero, msg, MAPI_DIALOG Or MAPI_LOGON_UI, 0)
        Finally
            ' This runs whether or not MAPISendMail throws. DestroyStructure frees the string
            ' copies of each record before the block itself is freed.
            For i As Integer = 0 To m_Attachments.Count - 1
                Marshal.DestroyStructure(New IntPtr(msg.lpFiles.ToInt64() + i * nSize), GetType(MapiFileDesc))
            Next
            Marshal.FreeHGlobal(msg.lpFiles)
        End Try
    End Function

End Class
