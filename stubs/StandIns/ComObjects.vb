' Stand-ins for the COM objects that DoMainApi reaches late-bound. Mono's CreateObject finds a class by
' its ProgId, but its GetObject always fails: this global module's GetObject shadows it for the
' program's calls and answers the winmgmts moniker of Win32_ComputerSystem with the WMI stand-in.
Imports System.Runtime.InteropServices

<ProgId("WScript.Network")>
Public Class WScriptNetwork
    Public ReadOnly Property ComputerName As String
        Get
            Return Environment.MachineName
        End Get
    End Property
End Class

Public Module ComObjects
    ''' <summary>Takes "winmgmts:...!\\computer\root\cimv2:Win32_ComputerSystem.Name='computer'".</summary>
    Public Function GetObject(PathName As String) As Object
        Dim at = PathName.LastIndexOf(":Win32_ComputerSystem", StringComparison.OrdinalIgnoreCase)
        If Not PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) OrElse at < 0 Then
            Throw New Exception("Cannot create ActiveX component.")
        End If
        Return New System.Management.ManagementObject(PathName.Substring(at + 1))
    End Function
End Module
