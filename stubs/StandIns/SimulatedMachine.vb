' The simulated machine and domain that the stand-ins share: plain text files in the folder named by
' SIMULATED_MACHINE (see README.md). Every answer a stand-in gives is computed from them.
Imports System.IO

Friend Module SimulatedMachine
    Function FilePath(name As String) As String
        Return Path.Combine(Environment.GetEnvironmentVariable("SIMULATED_MACHINE"), name)
    End Function

    ''' <summary>The non-empty lines of a file; none when it is missing.</summary>
    Function Lines(name As String) As List(Of String)
        If Not File.Exists(FilePath(name)) Then Return New List(Of String)
        Return File.ReadAllLines(FilePath(name)).Where(Function(l) l.Trim() <> "").ToList()
    End Function

    Function Read(name As String) As String
        Return Lines(name).DefaultIfEmpty("").First().Trim()
    End Function

    Sub Write(name As String, ParamArray lines() As String)
        File.WriteAllLines(FilePath(name), lines)
    End Sub

    Function DnsName() As String
        Return Read("domain-name").Split(" "c)(0)
    End Function

    Function NetBiosName() As String
        Return Read("domain-name").Split(" "c).Last()
    End Function

    Function IsDomain(name As String) As Boolean
        Return String.Equals(name, DnsName(), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(name, NetBiosName(), StringComparison.OrdinalIgnoreCase)
    End Function

    Function IsJoined() As Boolean
        Return String.Equals(Read("domain"), DnsName(), StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>The domain's account name of a user given as "DOMAIN\user", "user@domain" or "user", or Nothing when the domain part is not this domain.</summary>
    Function AccountName(user As String) As String
        If user Is Nothing Then Return Nothing
        Dim slash = user.IndexOf("\"c), at = user.LastIndexOf("@"c)
        If slash >= 0 Then Return If(IsDomain(user.Substring(0, slash)), user.Substring(slash + 1), Nothing)
        If at >= 0 Then Return If(IsDomain(user.Substring(at + 1)), user.Substring(0, at), Nothing)
        Return user
    End Function

    ''' <summary>The domain's users, name and password, in the order of the users file ("name:password" a line).</summary>
    Function Users() As List(Of KeyValuePair(Of String, String))
        Return Lines("users").Where(Function(l) l.IndexOf(":"c) > 0).Select(Function(l) New KeyValuePair(Of String, String)(l.Substring(0, l.IndexOf(":"c)), l.Substring(l.IndexOf(":"c) + 1))).ToList()
    End Function

    ''' <summary>The password of a domain user, or Nothing when the domain has no such user.</summary>
    Function PasswordOf(account As String) As String
        Return Users().FirstOrDefault(Function(u) String.Equals(u.Key, account, StringComparison.OrdinalIgnoreCase)).Value
    End Function

    Function CheckPassword(user As String, password As String) As Boolean
        Dim known = PasswordOf(AccountName(user))
        Return known IsNot Nothing AndAlso known = password
    End Function
End Module
