' Stand-in for Microsoft Outlook: a mail folder is a folder on disk. Its subfolders are its mail
' folders and the *.eml files directly in it are its mails, each in name order.
Public Class MAPIFolder
    Private ReadOnly folderPath As String

    Friend Sub New(ByVal folderPath As String)
        Me.folderPath = folderPath
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return Path.GetFileName(folderPath)
        End Get
    End Property

    Public ReadOnly Property Folders As Folders
        Get
            Return New Folders(From subFolder In Directory.GetDirectories(folderPath) Order By subFolder Select New MAPIFolder(subFolder))
        End Get
    End Property

    Public ReadOnly Property Items As Items
        Get
            Return New Items(From file In Directory.GetFiles(folderPath, "*.eml") Order By file Select CObj(New MailItem(file)))
        End Get
    End Property
End Class

' Stand-in for Microsoft Outlook: Folders, Items and a mail's attachments count from 1.
Public Class OneBasedList(Of T)
    Protected ReadOnly members As List(Of T)

    Friend Sub New(ByVal members As IEnumerable(Of T))
        Me.members = members.ToList()
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return members.Count
        End Get
    End Property

    Public Function Item(ByVal index As Integer) As T
        Return members(index - 1)
    End Function
End Class

Public Class Folders
    Inherits OneBasedList(Of MAPIFolder)
    Implements IEnumerable

    Friend Sub New(ByVal members As IEnumerable(Of MAPIFolder))
        MyBase.New(members)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return members.GetEnumerator()
    End Function
End Class

Public Class Items
    Inherits OneBasedList(Of Object)

    Friend Sub New(ByVal members As IEnumerable(Of Object))
        MyBase.New(members)
    End Sub
End Class
