' Form1 on a mail store in a temporary folder, as the program creates it on OUTLOOK_STORE.
Public Class Form1Tests
    ''' <summary>
    ''' Each test instance gets its own random store path, which is not created here; WriteMail and
    ''' the tests create the folders they need.
    ''' </summary>
    Private ReadOnly store As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Private Sub WriteMail(ByVal folder As String, ByVal name As String, ByVal subject As String, ParamArray attachments() As String)
        ' Builds a multipart/mixed mail with boundary b: a text/plain body "Body of <subject>",
        ' then one base64 part per attachment name holding "bytes of <name>", so each saved file
        ' can be matched to its attachment and repeated names give separate parts.
        Dim mail As String = "From: ann@example.com" & vbCrLf & "To: bob@example.com" & vbCrLf &
                             "Subject: " & subject & vbCrLf & "Date: Mon, 21 Dec 2026 10:00:00 +0100" & vbCrLf &
                             "MIME-Version: 1.0" & vbCrLf & "Content-Type: multipart/mixed; boundary=b" & vbCrLf & vbCrLf &
                             "--b" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & "Body of " & subject & vbCrLf
        For Each attachment As String In attachments
            mail &= "--b" & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf &
                    "Content-Disposition: attachment; filename=""" & attachment & """" & vbCrLf &
                    "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf &
                    Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("bytes of " & attachment)) & vbCrLf
        Next
        ' An empty folder name resolves to the store itself, whose .eml files are the Inbox's own
        ' mails.
        Directory.CreateDirectory(Path.Combine(store, folder))
        File.WriteAllText(Path.Combine(store, folder, name), mail & "--b--" & vbCrLf)
    End Sub

    Private Function OpenForm() As Form1
        ' The variable must be set before the form is built, since opening the session reads the
        ' store path from it.
        Environment.SetEnvironmentVariable("OUTLOOK_STORE", store)
        Return New Form1()
    End Function

    <Fact>
    Public Sub StartShowsTheStoreFoldersNestedUnderInbox()
        ' Subfolders are listed in path order, so Klanten is node 0 and Werk node 1, with Archief
        ' nested under Klanten.
        Directory.CreateDirectory(Path.Combine(store, "Klanten", "Archief"))
        Directory.CreateDirectory(Path.Combine(store, "Werk"))

        Dim inbox As TreeNode = OpenForm().TreeView1.Nodes.Item(0)

        Assert.Equal("Inbox", inbox.Text)
        Assert.Equal({"Klanten", "Werk"}, inbox.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Equal("Archief", inbox.Nodes.Item(0).Nodes.Item(0).Text)
        Assert.Equal(1, inbox.Nodes.Item(0).Nodes.Count)
        Assert.Equal(0, inbox.Nodes.Item(1).Nodes.Count)
    End Sub

    <Fact>
    Public Sub ExportSavesEachMailAsTextWithItsAttachmentsBesideIt()
        WriteMail(Path.Combine("Klanten", "Archief"), "1.eml", "Archief")
        WriteMail("", "1.eml", "Inbox")
        WriteMail("Werk", "1.eml", "plain")
        WriteMail("Werk", "2.eml", "report", "rapport.pdf")
        ' Here the second notities.txt is attachment 3, and that one-based index is the 3_ prefix
        ' expected below.
        WriteMail("Werk", "3.eml", "notes", "notities.txt", "..", "notities.txt")
        Dim form As Form1 = OpenForm()
        ' Inbox's node 1 is Werk.
        form.TreeView1.SelectedNode = form.TreeView1.Nodes.Item(0).Nodes.Item(1)
        ' handleFolder needs the folder object the form holds in its private objMAPIFolder field,
        ' so it is read by reflection.
        Dim inbox As Object = GetType(Form1).GetField("objMAPIFolder", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)
        ' The export is run twice, to a new folder each time: the second runs as fast as a repeated
        ' export by hand, where several mails are saved in the same millisecond.
        Dim target As String = Nothing
        For Each run As Integer In {1, 2}
            target = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
            Directory.CreateDirectory(target)
            ' Each run points the form at a fresh empty folder, so only the second run's output is
            ' checked below.
            form.TargetFolder.Text = target & "\"
            form.handleFolder(inbox)
        Next

        ' Three text files from the second run show that mails saved in the same millisecond do
        ' not overwrite each other.
        Dim texts As String() = Directory.GetFiles(target, "Werk_*.txt")
        Assert.Equal(3, texts.Length)
        For Each subject As String In {"plain", "report", "notes"}
            Dim text As String = texts.Select(Function(t) File.ReadAllText(t)).Single(Function(t) t.Contains("Subject: " & subject))
            Assert.Contains("From: ann@example.com" & vbCrLf & "To: bob@example.com", text)
            Assert.Contains(vbCrLf & vbCrLf & "Body of " & subject, text)
        Next
        Dim folders As String() = Directory.GetDirectories(target)
        ' Only the two mails with attachments get a folder, and each folder has the same base name
        ' as its mail's text file.
        Assert.Equal(2, folders.Length)
        For Each folder As String In folders
            Assert.Contains(folder & ".txt", texts)
        Next
        ' The second notities.txt of a mail is saved beside the first, under its index.
        Dim attachments As IEnumerable(Of String) = folders.SelectMany(Function(f) Directory.GetFiles(f))
        Assert.Equal({"3_notities.txt", "notities.txt", "rapport.pdf"}, attachments.Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Equal({"bytes of notities.txt", "bytes of notities.txt", "bytes of rapport.pdf"}, attachments.Select(Function(f) File.ReadAllText(f)).OrderBy(Function(f) f))
        ' Nothing else is written into the target: three text files plus two folders make five
        ' entries.
        Assert.Equal(texts.Length + folders.Length, Directory.GetFileSystemEntries(target).Length)

        ' A nested folder and the Inbox itself are exported from their own nodes.
        For Each node As TreeNode In {form.TreeView1.Nodes.Item(0).Nodes.Item(0).Nodes.Item(0), form.TreeView1.Nodes.Item(0)}
            form.TreeView1.SelectedNode = node
            form.handleFolder(inbox)
            Assert.Contains("Subject: " & node.Text, File.ReadAllText(Directory.GetFiles(target, node.Text & "_*.txt").Single()))
        Next
    End Sub
End Class
