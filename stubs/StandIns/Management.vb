' Stand-in for System.Management (WMI), which under Mono throws NotImplementedException: the called
' members only, serving Win32_BIOS and Win32_ComputerSystem from the simulated machine.
Namespace System.Management
    Public Enum AuthenticationLevel
        [Default] = 0
        None = 1
        Connect = 2
        [Call] = 3
        Packet = 4
        PacketIntegrity = 5
        PacketPrivacy = 6
        Unchanged = -1
    End Enum

    Public Enum ImpersonationLevel
        [Default] = 0
        Anonymous = 1
        Identify = 2
        Impersonate = 3
        [Delegate] = 4
    End Enum

    Public Class ManagementException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ConnectionOptions
        Public Property Authentication As AuthenticationLevel
        Public Property Impersonation As ImpersonationLevel
        Public Property EnablePrivileges As Boolean
    End Class

    Public Class ManagementScope
        Public ReadOnly Property Options As New ConnectionOptions()
    End Class

    Public Class InvokeMethodOptions
    End Class

    Public Class ManagementPath
        Public ReadOnly Property Path As String

        Public Sub New(path As String)
            Me.Path = path
        End Sub
    End Class

    Public Class PropertyData
        Public Property Value As Object
    End Class

    Public Class PropertyDataCollection
        Private ReadOnly owner As ManagementBaseObject

        Friend Sub New(owner As ManagementBaseObject)
            Me.owner = owner
        End Sub

        Default Public ReadOnly Property Item(name As String) As PropertyData
            Get
                Return New PropertyData With {.Value = owner(name)}
            End Get
        End Property
    End Class

    Public Class ManagementBaseObject
        Implements IDisposable

        Private ReadOnly values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(name As String) As Object
            Get
                Dim value As Object = Nothing
                ' An unknown property name gives Nothing in this stub, unlike System.Management,
                ' which throws ManagementException.
                values.TryGetValue(name, value)
                Return value
            End Get
            Set(value As Object)
                values(name) = value
            End Set
        End Property

        Public ReadOnly Property Properties As PropertyDataCollection
            Get
                Return New PropertyDataCollection(Me)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' An instance of Win32_BIOS or Win32_ComputerSystem, read from the simulated machine. Like the
    ''' COM object of a winmgmts moniker, it also offers Win32_ComputerSystem's methods directly.
    ''' </summary>
    Public Class ManagementObject
        Inherits ManagementBaseObject

        Public ReadOnly Property Scope As New ManagementScope()

        Public Sub New(path As String)
            ' Only the text before the first dot counts. The key after it is ignored, and a full
            ' path that starts with a server or namespace throws, though WMI accepts such a path.
            Select Case path.Split("."c)(0).Trim()
                Case "Win32_BIOS"
                    Me("SerialNumber") = SimulatedMachine.Read("serial")
                Case "Win32_ComputerSystem"
                    Me("Name") = Environment.MachineName
                    Me("Domain") = SimulatedMachine.Read("domain")
                    Me("PartOfDomain") = SimulatedMachine.IsJoined()
                Case Else
                    Throw New ManagementException("Not found")
            End Select
        End Sub

        Public Sub New(path As ManagementPath)
            Me.New(path.Path)
        End Sub

        Public Function GetMethodParameters(methodName As String) As ManagementBaseObject
            ' Returns an empty bag for any method name, where WMI returns the method's declared
            ' parameters. Any parameter name can then be set on it.
            Return New ManagementBaseObject()
        End Function

        Public Function InvokeMethod(methodName As String, inParams As ManagementBaseObject, options As InvokeMethodOptions) As ManagementBaseObject
            Dim result As Integer
            Select Case methodName
                Case "Rename"
                    ' Rename only records the new name and always reports 0. Any credentials in
                    ' inParams and the options argument are ignored.
                    SimulatedMachine.Write("pending-name", CStr(inParams("Name")))
                    result = 0
                Case "JoinDomainOrWorkgroup"
                    result = JoinDomainOrWorkgroup(CStr(inParams("Name")), CStr(inParams("Password")), CStr(inParams("UserName")), CStr(inParams("AccountOU")), CInt(inParams("FJoinOptions")))
                Case Else
                    Throw New ManagementException("Invalid method")
            End Select
            Dim outParams As New ManagementBaseObject()
            outParams("ReturnValue") = CUInt(result)
            Return outParams
        End Function

        ''' <summary>
        ''' With the join bit (1): 1355 for another domain, 1326 for a wrong account, 2691 when
        ''' already joined, 2224 when the create bit (2) is set and the computer account exists,
        ''' else the machine joins (0). Without it, the machine joins the workgroup Name (0).
        ''' </summary>
        Public Function JoinDomainOrWorkgroup(name As String, password As String, userName As String, accountOU As String, fJoinOptions As Integer) As Integer
            If (fJoinOptions And 1) = 0 Then
                SimulatedMachine.Write("domain", name)
                Return 0
            End If
            If Not SimulatedMachine.IsDomain(name) Then Return 1355
            If Not SimulatedMachine.CheckPassword(userName, password) Then Return 1326
            If SimulatedMachine.IsJoined() Then Return 2691
            Dim computers = SimulatedMachine.Lines("computers")
            Dim exists = computers.Contains(Environment.MachineName, StringComparer.OrdinalIgnoreCase)
            If exists AndAlso (fJoinOptions And 2) <> 0 Then Return 2224
            If Not exists Then computers.Add(Environment.MachineName)
            SimulatedMachine.Write("computers", computers.ToArray())
            SimulatedMachine.Write("domain", SimulatedMachine.DnsName())
            Return 0
        End Function

        ''' <summary>2692 when not joined, else the machine leaves the domain for the workgroup WORKGROUP (0).</summary>
        Public Function UnjoinDomainOrWorkgroup(password As String, userName As String, fUnjoinOptions As Integer) As Integer
            If Not SimulatedMachine.IsJoined() Then Return 2692
            SimulatedMachine.Write("domain", "WORKGROUP")
            Return 0
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly className As String

        ''' <summary>Takes a query of the form "SELECT * FROM class".</summary>
        Public Sub New(queryString As String)
            Dim words = queryString.Split(" "c)
            ' Only the word after FROM is used, so a WHERE clause or a property list is ignored.
            ' Get always yields exactly one instance of that class.
            className = words(Array.FindIndex(words, Function(w) w.Equals("from", StringComparison.OrdinalIgnoreCase)) + 1)
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Return New ManagementObjectCollection(New ManagementObject(className))
        End Function

        Public Sub Dispose()
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private ReadOnly items As ManagementBaseObject()

        Friend Sub New(ParamArray items() As ManagementBaseObject)
            Me.items = items
        End Sub

        Public Function GetEnumerator() As ManagementObjectEnumerator
            Return New ManagementObjectEnumerator(items)
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Public Sub Dispose()
        End Sub

        Public Class ManagementObjectEnumerator
            Implements IEnumerator, IDisposable

            Private ReadOnly items As ManagementBaseObject()
            Private index As Integer = -1

            Friend Sub New(items As ManagementBaseObject())
                Me.items = items
            End Sub

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                index += 1
                Return index < items.Length
            End Function

            Public ReadOnly Property Current As ManagementBaseObject
                Get
                    Return items(index)
                End Get
            End Property

            Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
                Get
                    Return Current
                End Get
            End Property

            Public Sub Reset() Implements IEnumerator.Reset
                index = -1
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
            End Sub
        End Class
    End Class
End Namespace
