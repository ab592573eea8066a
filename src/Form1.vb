' Exports the mail of the inbox or a folder in it as text files, with attachments in matching
' folders. The constructor opens Outlook, holds the inbox folder and mirrors its folder tree in
' TreeView1. The export button checks that a folder node and a target path are set. It then runs
' the export on the node's folder. The close button ends the MAPI session and quits Outlook before
' the application exits.
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This runs after InitializeComponent, because RecurseFolder fills TreeView1 and that
        ' control must already exist.
        objOutlook = New Outlook.ApplicationClass
        objNamespace = objOutlook.GetNamespace("MAPI")
        objMAPIFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        Dim tn As System.Windows.Forms.TreeNode
        tn = TreeView1.Nodes.Add("Inbox")
        tn.Tag = objMAPIFolder
        RecurseFolder(objMAPIFolder, tn)

    End Sub

    Dim objOutlook As Outlook.Application
    Dim objNamespace As Outlook.NameSpace
    ''' <summary>
    ''' Set once to the inbox in the constructor, and passed to handleFolder on each export.
    ''' </summary>
    Dim objMAPIFolder As Outlook.MAPIFolder

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        'check of targetfolder niet leeg is
        If (TargetFolder.Text <> "" And Not TreeView1.SelectedNode Is Nothing) AndAlso TreeView1.SelectedNode.Text <> "" Then
            ' Both values are checked first, because handleFolder reads SelectedNode.Text and
            ' TargetFolder without further checks.
            StartExporten()
        Else
            MsgBox("Je moet een MailFolder en een Opslaan Folder opgeven")
        End If

    End Sub

    Public Sub StartExporten()

        MsgBox("Wacht tot U de melding krijgt dat het exporteren gelukt is, Druk op OK om door te gaan.")
        ' The buttons stay hidden until handleFolder returns or fails, so a second export cannot
        ' start while one is still running.
        Me.Button1.Visible = False
        Me.Button2.Visible = False

        'run het proces
        Try
            handleFolder(objMAPIFolder)
        Finally
            Me.Button1.Visible = True
            Me.Button2.Visible = True
        End Try


        MsgBox("Exporteren Succesvol afgerond")
    End Sub

    ''' <summary>
    ''' Saves each mail of the folder that the selected node holds in its Tag, at any depth of
    ''' the tree and the inbox itself too. Items that are no mail are skipped.
    ''' </summary>
    Public Function handleFolder(ByVal objMAPIFolder As Outlook.MAPIFolder) As Object
        Dim strFolder As String = Me.TreeView1.SelectedNode.Text
        Dim strTarget As String = Me.TargetFolder.Text
        Dim Foldernow As Outlook.MAPIFolder
        Dim i As Integer

        Foldernow = Me.TreeView1.SelectedNode.Tag

        Dim iMessage As Outlook.Items
        Dim omMessage As Outlook.MailItem

        iMessage = Foldernow.Items

        i = 1
        While i < Foldernow.Items.Count + 1

            'handle_message
            omMessage = TryCast(iMessage.Item(i), Outlook.MailItem)
            If omMessage Is Nothing Then
                i += 1
                Continue While
            End If
            Dim filename As String
            ' The stamp joins day, month, year, hour, minute, second and millisecond, each
            ' zero-padded, then the message's index, so messages saved in the same millisecond
            ' keep their own text file and attachment folder.
            Dim datumtijd As String = System.DateTime.Now.ToString("ddMMyyyyHHmmssfff") & "_" & i


            ' TargetFolder ends with a backslash, added in Button2_Click, so plain joining
            ' gives a full path.
            filename = strTarget & strFolder & "_" & datumtijd & ".txt"

            'save message
            omMessage.SaveAs(filename, 0)

            Dim j As Integer
            Dim msgattach As Outlook.Attachment

            If omMessage.Attachments.Count > 0 Then

                j = 1

                Dim map As String

                map = strTarget & strFolder & "_" & datumtijd

                ' The folder has the same name as the message's text file without ".txt",
                ' which pairs each message with its attachments.
                MkDir(map)

                'save the attachments
                While j < omMessage.Attachments.Count + 1
                    msgattach = omMessage.Attachments.Item(j)
                    Dim attachName As String = System.IO.Path.GetFileName(msgattach.FileName)
                    Dim attachPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(map, attachName))
                    ' The attachment is saved only if its resolved path sits directly inside
                    ' map. The comparison ignores case and drops a trailing backslash.
                    If String.Equals(System.IO.Path.GetDirectoryName(attachPath), System.IO.Path.GetFullPath(map).TrimEnd("\"c), StringComparison.OrdinalIgnoreCase) Then
                        ' A name that an earlier attachment of this message took gets the
                        ' attachment's index in front, so neither is overwritten.
                        If System.IO.File.Exists(attachPath) Then attachPath = System.IO.Path.Combine(map, j & "_" & attachName)
                        msgattach.SaveAsFile(attachPath)
                    End If
                    j += 1
                End While

            End If

            i += 1
        End While

    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'folderdialog aanopenen
        Dim result As System.Windows.Forms.DialogResult
        result = Me.FolderBrowserDialog1.ShowDialog()
        If result = System.Windows.Forms.DialogResult.OK Then
            Me.TargetFolder.Text = Me.FolderBrowserDialog1.SelectedPath & "\"
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'cleanup en sluiten
        objNamespace.Logoff()
        objOutlook.Quit()
        Application.Exit()
    End Sub


    ''' <summary>
    ''' Works depth-first: each Outlook folder becomes a node under its parent's node, so the tree
    ''' matches the folder nesting. Each node holds its folder in Tag, for handleFolder.
    ''' </summary>
    Private Sub RecurseFolder(ByVal RootFolder As Outlook.MAPIFolder, ByVal parentNode As System.Windows.Forms.TreeNode)

        Dim myMAPIFolder As Outlook.MAPIFolder
        Dim myMAPITreeNode As System.Windows.Forms.TreeNode

        For Each myMAPIFolder In RootFolder.Folders
            myMAPITreeNode = New System.Windows.Forms.TreeNode(myMAPIFolder.Name)
            myMAPITreeNode.Tag = myMAPIFolder
            parentNode.Nodes.Add(myMAPITreeNode)
            Me.RecurseFolder(myMAPIFolder, myMAPITreeNode)
        Next

    End Sub


End Class
