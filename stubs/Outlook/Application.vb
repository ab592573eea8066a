' Stand-in for Microsoft Outlook, which cannot run here. The application opens a MAPI session on
' a mail store: a folder on disk, named by the environment variable OUTLOOK_STORE, that is the
' Inbox. Logoff and Quit end that session.
Public Class Application
    Private session As [NameSpace]

    Public Function GetNamespace(ByVal Type As String) As [NameSpace]
        session = New [NameSpace](Environment.GetEnvironmentVariable("OUTLOOK_STORE"))
        Return session
    End Function

    Public Sub Quit()
        session = Nothing
    End Sub
End Class

Public Class ApplicationClass
    Inherits Application
End Class

Public Enum OlDefaultFolders
    olFolderInbox = 6
End Enum

Public Class [NameSpace]
    Private store As String

    Friend Sub New(ByVal store As String)
        Me.store = store
    End Sub

    Public Function GetDefaultFolder(ByVal FolderType As OlDefaultFolders) As MAPIFolder
        Return New MAPIFolder(store)
    End Function

    Public Sub Logoff()
        store = Nothing
    End Sub
End Class
