' Stand-in for the domain's Active Directory domain controller: a small LDAP server on 127.0.0.1:389
' for the three operations that Mono's LDAP client sends (simple bind, search, unbind). It answers
' from the simulated domain's files (stubs/StandIns/SimulatedMachine.vb): "domain-name" (DNS name
' and NetBIOS name) and "users" (one "name:password" a line).
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module DomainController
    Sub Main()
        Dim listener As New TcpListener(IPAddress.Loopback, 389)
        listener.Start()
        Console.WriteLine("Domain controller stand-in listening on 127.0.0.1:389")
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    ''' <summary>A BER element: its tag and its contents.</summary>
    Private Class Ber
        Public Tag As Byte
        Public Content As Byte()

        Function Children() As List(Of Ber)
            Dim list As New List(Of Ber)
            Dim pos = 0
            While pos < Content.Length
                list.Add(Read(Content, pos))
            End While
            Return list
        End Function

        Function Text() As String
            Return Encoding.UTF8.GetString(Content)
        End Function

        Function Number() As Integer
            Dim n = 0
            For Each b In Content
                n = (n << 8) Or b
            Next
            Return n
        End Function

        Shared Function Read(data As Byte(), ByRef pos As Integer) As Ber
            Dim e As New Ber With {.Tag = data(pos)}
            Dim length As Integer = data(pos + 1)
            pos += 2
            If length >= &H80 Then
                Dim count = length And &H7F
                length = 0
                For i = 1 To count
                    length = (length << 8) Or data(pos)
                    pos += 1
                Next
            End If
            e.Content = data.Skip(pos).Take(length).ToArray()
            pos += length
            Return e
        End Function
    End Class

    Private Function Encode(tag As Byte, content As Byte()) As Byte()
        Dim head As New List(Of Byte) From {tag}
        If content.Length < &H80 Then
            head.Add(CByte(content.Length))
        Else
            head.AddRange({&H84, CByte(content.Length >> 24), CByte((content.Length >> 16) And &HFF), CByte((content.Length >> 8) And &HFF), CByte(content.Length And &HFF)})
        End If
        Return head.Concat(content).ToArray()
    End Function

    Private Function Encode(tag As Byte, ParamArray parts As Byte()()) As Byte()
        Return Encode(tag, parts.SelectMany(Function(p) p).ToArray())
    End Function

    Private Function Str(text As String) As Byte()
        Return Encode(&H4, Encoding.UTF8.GetBytes(text))
    End Function

    Private Function Result(messageId As Integer, tag As Byte, code As Byte) As Byte()
        Return Encode(&H30, Encode(&H2, BitConverter.GetBytes(messageId).Reverse().ToArray()), Encode(tag, Encode(&HA, {code}), Str(""), Str("")))
    End Function

    ''' <summary>A simple bind named "DOMAIN\user", with DOMAIN the DNS or NetBIOS name.</summary>
    Private Function Bind(name As String, password As String) As Boolean
        ' Only a name containing a backslash can bind here, so a user principal name or a
        ' distinguished name is refused with invalidCredentials (49), whereas Active Directory
        ' also accepts those forms.
        Return name.Contains("\"c) AndAlso SimulatedMachine.CheckPassword(name, password)
    End Function

    Private Sub Serve(client As TcpClient)
        Try
            Converse(client)
        Catch ex As Exception
            Console.WriteLine("Connection dropped: " & ex.Message)
        End Try
    End Sub

    Private Sub Converse(client As TcpClient)
        Using client
            Dim stream = client.GetStream()
            Dim bound = False
            Do
                Dim message = ReadMessage(stream)
                If message Is Nothing Then Return
                Dim parts = message.Children()
                Dim id = parts(0).Number()
                Dim op = parts(1)
                Dim reply As Byte()
                Select Case op.Tag
                    Case &H60 ' bind: version, name, [0] simple password
                        Dim fields = op.Children()
                        bound = fields(2).Tag = &H80 AndAlso Bind(fields(1).Text(), fields(2).Text())
                        reply = Result(id, &H61, If(bound, CByte(0), CByte(49)))
                    Case &H63 ' search: base, scope, deref, size, time, typesOnly, filter, attributes
                        Dim found As New List(Of Byte)
                        Dim filter = op.Children()(6)
                        ' Unlike Active Directory, a search honours only an equality filter on
                        ' sAMAccountName. Base, scope and the requested attributes are ignored,
                        ' any other filter finds nothing, and a hit carries only sAMAccountName.
                        If bound AndAlso filter.Tag = &HA3 Then
                            Dim pair = filter.Children()
                            Dim user = pair(1).Text()
                            If pair(0).Text().Equals("sAMAccountName", StringComparison.OrdinalIgnoreCase) AndAlso SimulatedMachine.PasswordOf(user) IsNot Nothing Then
                                Dim dn = "CN=" & user & ",CN=Users," & String.Join(",", SimulatedMachine.DnsName().Split("."c).Select(Function(p) "DC=" & p))
                                Dim attributes = Encode(&H30, Encode(&H30, Str("sAMAccountName"), Encode(&H31, Str(user))))
                                found.AddRange(Encode(&H30, Encode(&H2, BitConverter.GetBytes(id).Reverse().ToArray()), Encode(&H64, Str(dn), attributes)))
                            End If
                        End If
                        reply = found.Concat(Result(id, &H65, If(bound, CByte(0), CByte(1)))).ToArray()
                    Case &H42 ' unbind
                        Return
                    Case Else ' anything else: unwillingToPerform
                        reply = Result(id, CByte(op.Tag + 1), 53)
                End Select
                stream.Write(reply, 0, reply.Length)
            Loop
        End Using
    End Sub

    ''' <summary>Reads one whole LDAP message, or Nothing when the client has gone.</summary>
    Private Function ReadMessage(stream As NetworkStream) As Ber
        Dim head = ReadBytes(stream, 2)
        If head Is Nothing Then Return Nothing
        Dim data As New List(Of Byte)(head)
        Dim length As Integer = head(1)
        If length >= &H80 Then
            Dim more = ReadBytes(stream, length And &H7F)
            data.AddRange(more)
            length = 0
            For Each b In more
                length = (length << 8) Or b
            Next
        End If
        data.AddRange(ReadBytes(stream, length))
        Return Ber.Read(data.ToArray(), 0)
    End Function

    Private Function ReadBytes(stream As NetworkStream, count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim got = 0
        While got < count
            Dim n = stream.Read(buffer, got, count - got)
            If n = 0 Then Return Nothing
            got += n
        End While
        Return buffer
    End Function
End Module
