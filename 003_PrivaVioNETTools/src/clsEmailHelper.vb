' Sends e-mail through a System.Net.Mail.SmtpClient built from the host, port, user name and
' password fields. Every constructor and every setter of those four properties rebuilds the client
' through InitSMTP, so a change takes effect on the next send. The SendeMail overloads each supply
' one default and pass the call on. All of them end in the nine-parameter version, which builds
' the MailMessage, adds the attachments and sends either synchronously or asynchronously. For an
' asynchronous send, completion arrives through the client's SendCompleted handler and is raised
' again as MailGesendet.
Option Explicit On

Imports System.Net

''' <summary>
''' Stellt die Möglichkeit zu einer Email zu senden
''' </summary>
''' <remarks></remarks>
Public Class clsEmailHelper


    ''' <summary>
    ''' WithEvents is required so that mySMTP_SendCompleted stays attached when InitSMTP replaces
    ''' the client with a new instance.
    ''' </summary>
    Protected WithEvents mySMTP As System.Net.Mail.SmtpClient = New System.Net.Mail.SmtpClient
    Protected MyEmailSMTPServer As String = "smtp.lycos.de"
    Protected MyEmailSMTPPort As Integer = 25
    Protected MyEmailUserName As String = "mailuser@mail.example"
    Protected MyEmailPassword As String

    Private mySendAsync As Boolean
    Private mySendAsHTML As Boolean

    Private myAttachments As New Microsoft.VisualBasic.Collection

    Public Property EmailSMTPServer() As String
        Get
            Return Me.MyEmailSMTPServer
        End Get
        Set(ByVal value As String)
            Me.MyEmailSMTPServer = value
            Me.InitSMTP()
        End Set
    End Property


    Public Property EmailSMTPPort() As Integer
        Get
            Return Me.MyEmailSMTPPort
        End Get
        Set(ByVal value As Integer)
            Me.MyEmailSMTPPort = value
            Me.InitSMTP()
        End Set
    End Property

    Public Property EmailUserName() As String
        Get
            Return Me.MyEmailUserName
        End Get
        Set(ByVal value As String)
            Me.MyEmailUserName = value
            Me.InitSMTP()
        End Set
    End Property

    Public Property EmailPassword() As String
        Get
            Return Me.MyEmailPassword
        End Get
        Set(ByVal value As String)
            Me.MyEmailPassword = value
            Me.InitSMTP()
        End Set
    End Property

    Public Sub New()
        Me.InitSMTP()
    End Sub

    Public Sub New(ByVal Host As String, ByVal Port As Integer)
        Me.MyEmailSMTPServer = Host
        Me.MyEmailSMTPPort = Port
        Me.InitSMTP()
    End Sub

    Public Sub New(ByVal Host As String, ByVal Port As Integer, ByVal User As String, ByVal PW As String)
        Me.MyEmailSMTPServer = Host
        Me.MyEmailSMTPPort = Port
        Me.MyEmailUserName = User
        Me.MyEmailPassword = PW
        Me.InitSMTP()
    End Sub

    ''' <summary>
    ''' Builds a new client rather than changing the old one; the credentials are read back through
    ''' the properties from the current field values.
    ''' </summary>
    Private Sub InitSMTP()
        Me.mySMTP = New System.Net.Mail.SmtpClient
        With Me.mySMTP

            .Host = Me.MyEmailSMTPServer
            .Port = Me.MyEmailSMTPPort
            .Credentials = New System.Net.NetworkCredential(Me.EmailUserName, Me.EmailPassword)
        End With
    End Sub
 

    ''' <summary>
    ''' When True, SendeMail returns once the message has been handed off, and the outcome is
    ''' reported later through MailGesendet.
    ''' </summary>
    Public Property SendAsync() As Boolean
        Get
            Return mySendAsync
        End Get
        Set(ByVal Value As Boolean)
            mySendAsync = Value
        End Set
    End Property


    Public Property SendAsHTML() As Boolean
        Get
            Return mySendAsHTML
        End Get
        Set(ByVal Value As Boolean)
            mySendAsHTML = Value
        End Set
    End Property

    ''' <summary>
    ''' The shortest overload sends plain text at Normal priority with no BCC, no extra file and no
    ''' reply address.
    ''' </summary>
    Public Overloads Function SendeMail(ByVal An() As String, ByVal Von As String, ByVal Betreff As String, ByVal Text As String) As Boolean
        Return SendeMail(An, Von, Betreff, Text, False)
    End Function

    Public Overloads Function SendeMail(ByVal An() As String, ByVal Von As String, ByVal Betreff As String, ByVal Text As String, ByVal IsBodyHtml As Boolean) As Boolean
        Return SendeMail(An, Von, Betreff, Text, IsBodyHtml, System.Net.Mail.MailPriority.Normal)
    End Function

    Public Overloads Function SendeMail(ByVal An() As String, ByVal Von As String, ByVal Betreff As String, ByVal Text As String, ByVal IsBodyHtml As Boolean, ByVal Priority As System.Net.Mail.MailPriority) As Boolean
        Return SendeMail(An, Von, Betreff, Text, IsBodyHtml, Priority, Nothing)
    End Function

    Public Overloads Function SendeMail(ByVal An() As String, ByVal Von As String, ByVal Betreff As String, ByVal Text As String, ByVal IsBodyHtml As Boolean, ByVal Priority As System.Net.Mail.MailPriority, ByVal BCC() As String) As Boolean
        Return SendeMail(An, Von, Betreff, Text, IsBodyHtml, Priority, BCC, Nothing)
    End Function

    Public Overloads Function SendeMail(ByVal An() As String, ByVal Von As String, ByVal Betreff As String, ByVal Text As String, ByVal IsBodyHtml As Boolean, ByVal Priority As System.Net.Mail.MailPriority, ByVal BCC() As String, ByVal DateiAnhang As String) As Boolean
        Return SendeMail(An, Von, Betreff, Text, IsBodyHtml, Priority, BCC, DateiAnhang, Nothing)
    End Function

    ''' <summary>
    ''' The collection persists between sends, so whatever it holds is attached to this mail and to
    ''' every later one.
    ''' </summary>
    Public ReadOnly Property Attachments() As Microsoft.VisualBasic.Collection
        Get
            Return Me.myAttachments
        End Get
    End Property

    ''' <summary>
    ''' A path that does not exist is ignored without any error.
    ''' </summary>
    Public Sub AddAttachment(ByVal Dateiname As String)
        If System.IO.File.Exists(Dateiname) Then
            Me.myAttachments.Add(New System.Net.Mail.Attachment(Dateiname))
        End If
    End Sub

    Public Sub AddAttachment(ByVal DatenStrom As System.IO.Stream)
        Me.myAttachments.Add(New System.Net.Mail.Attachment(DatenStrom, String.Empty))
    End Sub

    Public Sub AddAttachment(ByVal DatenStrom As System.IO.Stream, ByVal Name As String)

        Me.myAttachments.Add(New System.Net.Mail.Attachment(DatenStrom, Name))
    End Sub

    ''' <summary>
    ''' The return value is True once the message has been sent or queued; any failure is thrown
    ''' instead, so False is never returned.
    ''' </summary>
    Public Overloads Function SendeMail(ByVal An() As String, ByVal Von As String, ByVal Betreff As String, ByVal Text As String, ByVal IsBodyHtml As Boolean, ByVal Priority As System.Net.Mail.MailPriority, ByVal BCC() As String, ByVal DateiAnhang As String, ByVal ReplyTo As String) As Boolean
        Dim ma As New System.Net.Mail.MailMessage
        Try
            With ma
                .From = New System.Net.Mail.MailAddress(Von)
                .Sender = New System.Net.Mail.MailAddress(Von)
                .Subject = Betreff
                .Body = Text
                .IsBodyHtml = IsBodyHtml
                Dim s As String
                ' Recipients that fail the IsEmail pattern are dropped silently, and a mail with
                ' no valid recipient fails on Send.
                For Each s In An
                    If clsFormatChecker.IsEmail(s) = True Then .To.Add(New System.Net.Mail.MailAddress(s))
                Next
                '------------------------------
                '10.09.2009
                '------------------------------
                .Priority = Priority
                ' The file goes into the shared attachment collection, so it also stays attached
                ' to later mails from this instance.
                If Not String.IsNullOrEmpty(DateiAnhang) Then
                    Me.AddAttachment(DateiAnhang)
                End If
                Dim a As System.Net.Mail.Attachment
                For Each a In Me.myAttachments
                    ' A kept attachment was read to its end by the last send; Mono does not rewind it.
                    If a.ContentStream.CanSeek Then a.ContentStream.Position = 0
                    .Attachments.Add(a)
                Next
                '---------------------------------------------
                If Not String.IsNullOrEmpty(ReplyTo) Then
                    .ReplyTo = New System.Net.Mail.MailAddress(ReplyTo)
                End If
                If Not BCC Is Nothing Then
                    For Each s In BCC
                        If clsFormatChecker.IsEmail(s) = True Then .Bcc.Add(New System.Net.Mail.MailAddress(s))
                    Next
                End If
            End With

            If Me.mySendAsync = True Then
                ' Betreff serves as the user token and comes back as UserState in the completion
                ' event arguments.
                Me.mySMTP.SendAsync(ma, Betreff)
            Else
                ' The timeout of 120,000 ms, or two minutes, applies only to the synchronous path.
                Me.mySMTP.Timeout = 1000 * 120
                Me.mySMTP.Send(ma)
            End If

            Return True
        Catch ex As Exception
            ' The whole exception text, including its stack trace, becomes the message of the
            ' ArgumentException.
            Throw New ArgumentException(ex.ToString)
        Finally
            ma = Nothing

        End Try

    End Function

 
    ''' <summary>
    ''' Raised with this helper, not the SmtpClient, as sender, so handlers can reach the settings
    ''' used.
    ''' </summary>
    Public Event MailGesendet(ByVal sender As Object, ByVal Info As System.ComponentModel.AsyncCompletedEventArgs)

    Private Sub mySMTP_SendCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles mySMTP.SendCompleted
        RaiseEvent MailGesendet(Me, e)
    End Sub
End Class
