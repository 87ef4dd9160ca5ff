' Joins the local computer to a domain or workgroup, leaves a domain, and checks which domain the
' computer belongs to. It does this by three separate routes: Netapi32 P/Invoke, WMI through
' System.Management, and late-bound COM through the winmgmts moniker. Every member is Shared and
' keeps no state, so the methods can be called in any order. The join and unjoin methods reduce
' each result code to a Boolean, while SetDomainMembership turns known codes into text through its
' err argument.
Imports System.Management
Imports System.Runtime.InteropServices

Public Class DoMainApi

    ''' <summary>
    ''' Bit flags that are OR-ed into the options argument; NETSETUP_JOIN_DOMAIN (1) plus
    ''' NETSETUP_ACCT_CREATE (2) gives the 3 used by the WMI joins below.
    ''' </summary>
    <Flags()>
    Private Enum JoinOptions
        NETSETUP_JOIN_DOMAIN = 1
        NETSETUP_ACCT_CREATE = 2
        NETSETUP_ACCT_DELETE = 4
        NETSETUP_WIN9X_UPGRADE = 16
        NETSETUP_DOMAIN_JOIN_IF_JOINED = 32
        NETSETUP_JOIN_UNSECURE = 64
        NETSETUP_MACHINE_PWD_PASSED = 128
        NETSETUP_DEFER_SPN_SET = 268435456
    End Enum

    ''' <summary>
    ''' Each String is marshalled as a writable Unicode buffer, and Nothing for lpServer targets the
    ''' local computer. The call returns a Win32 error code, which is 0 on success.
    ''' </summary>
    <DllImport("Netapi32.dll", EntryPoint:="NetJoinDomain", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function NetJoinDomain(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpServer As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpDomain As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpAccountOU As String,
                                    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpAccount As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpPassword As String, ByVal fJoinOptions As Integer) As Integer
    End Function

    <DllImport("Netapi32.dll", EntryPoint:="NetUnjoinDomain", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function NetUnjoinDomain(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpServer As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpAccount As String, <MarshalAs(UnmanagedType.VBByRefStr)>
                                    ByRef lpPassword As String, ByVal fUnjoinOptions As Integer) As Integer
    End Function

    ''' <summary>
    ''' Three arguments pick this wrapper and six pick the P/Invoke declaration. Option 1 alone
    ''' joins without creating an account, so the computer account must already exist, and any
    ''' nonzero code is dropped and returned as False.
    ''' </summary>
    Public Shared Function NetJoinDomain(ByVal domain As String, ByVal username As String, ByVal password As String) As Boolean

        Dim errcode As Integer = NetJoinDomain(Nothing, domain, Nothing, username, password, JoinOptions.NETSETUP_JOIN_DOMAIN)
        Return errcode = 0
    End Function

    ''' <summary>
    ''' Returns True whenever the WMI call completes, whatever its ReturnValue, and returns False
    ''' only on a ManagementException, so callers must read err for the outcome.
    ''' </summary>
    Public Shared Function SetDomainMembership(ByVal DomainName As String, ByVal UserName As String, ByVal Password As String, ByRef err As String) As Boolean
        err = "successful"
        Using computerSystem = New ManagementObject(New ManagementPath("Win32_ComputerSystem.Name='" + Environment.MachineName + "'"))
            Try
                Dim inputParameters As ManagementBaseObject = computerSystem.GetMethodParameters("JoinDomainOrWorkgroup")
                inputParameters("Name") = DomainName
                inputParameters("Password") = Password
                inputParameters("UserName") = UserName + "@" + DomainName
                inputParameters("AccountOU") = Nothing
                inputParameters("FJoinOptions") = 3
                Dim output As ManagementBaseObject = computerSystem.InvokeMethod("JoinDomainOrWorkgroup", inputParameters, Nothing)
                ' Codes are matched as decimal text, and any code not listed, including 0, leaves
                ' err as "successful".
                Dim retVal As String = output("ReturnValue").ToString()
                Select Case retVal
                    Case "5"
                        err = "Access is denied"
                    Case "87"
                        err = "The parameter is incorrect"
                    Case "110"
                        err = "The system cannot open the specified object"
                    Case "1323"
                        err = "Unable to update the password"
                    Case "1326"
                        err = "Logon failure: unknown username or bad password"
                    Case "1355"
                        err = "The specified domain either does not exist or could not be contacted"
                    Case "2224"
                        err = "The account already exists"
                    Case "2691"
                        err = "The machine is already joined to the domain"
                    Case "2692"
                        err = "The machine is not currently joined to a domain"
                End Select

                Return True
            Catch e As ManagementException
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' First leaves the domain with options 0, which leaves the domain computer account enabled. It
    ''' then calls NetJoinDomain with options 0, which without NETSETUP_JOIN_DOMAIN joins a
    ''' workgroup named by domain. The join runs only when the unjoin returned 0.
    ''' </summary>
    Public Shared Function NetUnjoinDomain(ByVal domain As String, ByVal username As String, ByVal password As String) As Boolean
        Dim errcode As Integer = NetUnjoinDomain(Nothing, username, password, 0)
        If errcode = 0 Then
            errcode = NetJoinDomain(Nothing, domain, Nothing, Nothing, Nothing, 0)
            Return errcode = 0
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when a Win32_ComputerSystem instance reports a Domain equal to domain, and a
    ''' workgroup machine reports its workgroup name there. Any exception, including a missing
    ''' Domain value, reaches the outer Catch and yields False.
    ''' </summary>
    Public Shared Function IsInDomain(ByVal domain As String) As Boolean
        Try

            Dim searcher As New ManagementObjectSearcher("select * from Win32_ComputerSystem")
            Dim results As ManagementObjectCollection = Nothing
            Dim envs As ManagementObjectCollection.ManagementObjectEnumerator = Nothing
            Dim env As ManagementObject

            Try
                results = searcher.Get
                envs = results.GetEnumerator

                Do While envs.MoveNext
                    env = CType(envs.Current, ManagementObject)
                    If env.Properties("Domain").Value.ToString = domain Then
                        ' Returning here still runs the Finally block, so the objects are disposed
                        ' on this path too.
                        Return True
                    End If
                Loop

            Finally
                ' results and envs stay Nothing if searcher.Get throws, so they are checked before Dispose.
                If Not envs Is Nothing Then
                    envs.Dispose()
                End If
                If Not results Is Nothing Then
                    results.Dispose()
                End If
                searcher.Dispose()
            End Try

            Return False
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Does the same options-3 join as SetDomainMembership, but late-bound: WScript.Network gives
    ''' the computer name and GetObject binds WMI with impersonation. username is passed unchanged,
    ''' and failures surface as exceptions rather than as False.
    ''' </summary>
    Public Shared Function JoinDomain(ByVal domain As String, ByVal username As String, ByVal password As String) As Boolean
        Dim WshNetwork = CreateObject("WScript.Network")
        Dim strComputer As String = WshNetwork.ComputerName
        Dim objcomputer = GetObject("winmgmts:{impersonationLevel=Impersonate}!\\" & strComputer & "\root\cimv2:Win32_ComputerSystem.Name='" & strComputer & "'")
        Dim joinResult As Integer = objcomputer.JoinDomainOrWorkGroup(domain, password, username, Nothing, 3)
        Return joinResult = 0
    End Function

    ''' <summary>
    ''' After a successful unjoin, the workgroup join passes no credentials and Nothing (0) options,
    ''' so WMI treats the name as a workgroup.
    ''' </summary>
    Public Shared Function UnJoinDomain(ByVal workgroup As String, ByVal username As String, ByVal password As String) As Boolean
        Dim WshNetwork = CreateObject("WScript.Network")
        Dim strComputer As String = WshNetwork.ComputerName
        Dim objcomputer = GetObject("winmgmts:{impersonationLevel=Impersonate}!\\" & strComputer & "\root\cimv2:Win32_ComputerSystem.Name='" & strComputer & "'")
        ' NETSETUP_ACCT_DELETE disables the computer account in the domain while leaving.
        Dim unjoinResult As Integer = objcomputer.UnJoinDomainOrWorkGroup(password, username, JoinOptions.NETSETUP_ACCT_DELETE)
        If unjoinResult = 0 Then
            ' Join the given workgroup
            Dim JoinWorkgroup As Integer = objcomputer.JoinDomainOrWorkGroup(workgroup, Nothing, Nothing, Nothing, Nothing)
            Return JoinWorkgroup = 0
        End If
        Return False
    End Function
End Class
