' Stand-in for Microsoft Outlook: a mail read from an .eml file with MimeKit, and its attachments.
Public Class MailItem
    ' Read on first use, as Form1 asks Items for its Count on each pass of its loop.
    Private ReadOnly message As Lazy(Of MimeMessage)

    Friend Sub New(ByVal file As String)
        message = New Lazy(Of MimeMessage)(Function() MimeMessage.Load(file))
    End Sub

    Public ReadOnly Property Attachments As OneBasedList(Of Attachment)
        Get
            Return New OneBasedList(Of Attachment)(From part In message.Value.Attachments.OfType(Of MimePart)() Select New Attachment(part))
        End Get
    End Property

    ''' <summary>
    ''' Writes the mail as plain text, the one format the stand-in has: From, To, Subject and Date
    ''' lines, a blank line, then the text body.
    ''' </summary>
    Public Sub SaveAs(ByVal Path As String, ByVal Type As Object)
        File.WriteAllText(Path, "From: " & message.Value.From.ToString() & vbCrLf &
                                "To: " & message.Value.To.ToString() & vbCrLf &
                                "Subject: " & message.Value.Subject & vbCrLf &
                                "Date: " & message.Value.Headers(HeaderId.Date) & vbCrLf & vbCrLf &
                                message.Value.TextBody)
    End Sub
End Class

Public Class Attachment
    Private ReadOnly part As MimePart

    Friend Sub New(ByVal part As MimePart)
        Me.part = part
    End Sub

    Public ReadOnly Property FileName As String
        Get
            Return part.FileName
        End Get
    End Property

    Public Sub SaveAsFile(ByVal Path As String)
        Using stream As FileStream = File.Create(Path)
            part.Content.DecodeTo(stream)
        End Using
    End Sub
End Class
