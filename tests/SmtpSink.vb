Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>A minimal SMTP server on a free local port; keeps each message as "recipient|data", a base64 body decoded; refuses a line over 998 characters.</summary>
Public Class SmtpSink
    ''' <summary>
    ''' Port 0 lets the system choose a free port; Port reads the chosen one back from the listener
    ''' once it has started.
    ''' </summary>
    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
    ''' <summary>
    ''' A concurrent bag, because Serve adds to it on its own thread while tests read it from
    ''' theirs; the order of messages is not kept.
    ''' </summary>
    Public ReadOnly Messages As New Concurrent.ConcurrentBag(Of String)
    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub New()
        listener.Start()
        ' A background thread, so the endless accept loop never keeps the test process alive.
        Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Serve()
        Do
            ' Clients are served one at a time: a session runs to QUIT or to end of stream before
            ' the next connection is accepted.
            Using client = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream()), writer As New StreamWriter(client.GetStream())
                writer.AutoFlush = True
                writer.Write("220 sink" & vbCrLf)
                Dim rcpt As String = "", line As String = reader.ReadLine()
                While line IsNot Nothing AndAlso Not line.StartsWith("QUIT")
                    ' Only the last RCPT address is kept, taken from between the angle brackets.
                    If line.StartsWith("RCPT") Then rcpt = line.Substring(line.IndexOf("<") + 1).TrimEnd(">"c)
                    If line.StartsWith("DATA") Then
                        writer.Write("354 go" & vbCrLf)
                        Dim data As String = "", l As String = reader.ReadLine(), tooLong As Boolean = False
                        ' Every line up to the lone "." belongs to the message and is stored with
                        ' a bare LF.
                        While l <> "."
                            tooLong = tooLong OrElse l.Length > 998
                            data &= l & vbLf : l = reader.ReadLine()
                        End While
                        ' When a line is too long, the message is dropped and the 250 reply below
                        ' is skipped for this DATA.
                        If tooLong Then
                            ' as real servers do: a mail line may have 998 characters (RFC 5322)
                            writer.Write("500 Line too long" & vbCrLf) : line = reader.ReadLine() : Continue While
                        End If
                        ' The headers end at the first blank line. For data "H: v\n\nQUJD\n",
                        ' bodyAt is 4, "H: v\n\n" is kept and the rest decodes to "ABC"; the
                        ' base64 decoder skips the leading line breaks.
                        Dim bodyAt = data.IndexOf(vbLf & vbLf)
                        If data.Contains("Content-Transfer-Encoding: base64") Then data = data.Substring(0, bodyAt + 2) & Text.Encoding.UTF8.GetString(Convert.FromBase64String(data.Substring(bodyAt)))
                        Messages.Add(rcpt & "|" & data)
                    End If
                    ' Every command other than DATA, and each DATA once it has been stored, gets
                    ' 250.
                    writer.Write("250 ok" & vbCrLf)
                    line = reader.ReadLine()
                End While
                writer.Write("221 bye" & vbCrLf)
            End Using
        Loop
    End Sub
End Class
