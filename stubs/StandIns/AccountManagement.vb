' Stand-in for System.DirectoryServices.AccountManagement, which Mono lacks: the members that
' MainForm.AddUserToLocalAdminGroup calls, on the simulated machine's local groups and the simulated
' domain's users.
Imports System.Security.Authentication
Imports System.Security.Principal

Namespace System.DirectoryServices.AccountManagement
    Public Enum ContextType
        Machine = 0
        Domain = 1
        ApplicationDirectory = 2
    End Enum

    Public Enum IdentityType
        SamAccountName = 0
        Name = 1
        UserPrincipalName = 2
        DistinguishedName = 3
        Sid = 4
        Guid = 5
    End Enum

    Public Class PrincipalContext
        Implements IDisposable

        Friend ReadOnly ContextType As ContextType
        Private ReadOnly userName As String
        Private ReadOnly password As String
        Private ReadOnly name As String

        Public Sub New(contextType As ContextType)
            Me.ContextType = contextType
        End Sub

        Public Sub New(contextType As ContextType, name As String, userName As String, password As String)
            Me.New(contextType)
            Me.name = name
            Me.userName = userName
            Me.password = password
        End Sub

        ''' <summary>The domain's users; only for a domain context whose credentials hold.</summary>
        Friend Function DomainUsers() As List(Of KeyValuePair(Of String, String))
            ' A context made without a domain name and credentials always throws here, whereas the
            ' real PrincipalContext for a domain uses the computer's domain and the current user.
            If ContextType <> ContextType.Domain OrElse Not SimulatedMachine.IsDomain(name) OrElse Not SimulatedMachine.CheckPassword(userName, password) Then
                Throw New AuthenticationException("The server could not be contacted, or the user name or password is incorrect.")
            End If
            Return SimulatedMachine.Users()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class UserPrincipal
        Public Property Name As String
        Public Property Sid As SecurityIdentifier

        ''' <summary>A domain user by account name or SID; its SID's last part is 1100 plus its line in the users file.</summary>
        Public Shared Function FindByIdentity(context As PrincipalContext, identityType As IdentityType, identityValue As String) As UserPrincipal
            Dim users = context.DomainUsers()
            For i = 0 To users.Count - 1
                Dim user As New UserPrincipal With {.Name = users(i).Key, .Sid = New SecurityIdentifier("S-1-5-21-1-2-3-" & (1100 + i))}
                ' Only SamAccountName and Sid lookups can match, so any other identity type gives
                ' Nothing, unlike the real class. SIDs are built from the user's position in the
                ' file, so the first user ends in 1100.
                If (identityType = IdentityType.SamAccountName AndAlso String.Equals(user.Name, identityValue, StringComparison.OrdinalIgnoreCase)) OrElse
                   (identityType = IdentityType.Sid AndAlso user.Sid.Value = identityValue) Then Return user
            Next
            Return Nothing
        End Function
    End Class

    Public Class PrincipalCollection
        Friend ReadOnly Added As New List(Of String)

        Public Sub Add(context As PrincipalContext, identityType As IdentityType, identityValue As String)
            Dim user = UserPrincipal.FindByIdentity(context, identityType, identityValue)
            If user Is Nothing Then Throw New InvalidOperationException("No such principal: " & identityValue)
            Added.Add(SimulatedMachine.NetBiosName() & "\" & user.Name)
        End Sub
    End Class

    Public Class GroupPrincipal
        Public Property Name As String
        Public ReadOnly Property Members As New PrincipalCollection()

        ''' <summary>A local group of the machine; S-1-5-32-544 is Administrators.</summary>
        Public Shared Function FindByIdentity(context As PrincipalContext, identityType As IdentityType, identityValue As String) As GroupPrincipal
            Dim name = If(identityType = IdentityType.Sid, If(identityValue = "S-1-5-32-544", "Administrators", Nothing), identityValue)
            If context.ContextType <> ContextType.Machine OrElse name Is Nothing OrElse Not IO.File.Exists(SimulatedMachine.FilePath("groups/" & name)) Then Return Nothing
            Return New GroupPrincipal With {.Name = name}
        End Function

        Public Sub Save()
            Dim file = "groups/" & Name
            Dim current = SimulatedMachine.Lines(file)
            current.AddRange(Members.Added.Where(Function(m) Not current.Contains(m, StringComparer.OrdinalIgnoreCase)))
            SimulatedMachine.Write(file, current.ToArray())
        End Sub
    End Class
End Namespace
