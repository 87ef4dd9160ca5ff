' Stand-in for Domain.GetComputerDomain, which Mono's System.DirectoryServices leaves unimplemented:
' the domain that the simulated machine is joined to, as the WMI stand-in's Win32_ComputerSystem
' reports it. It is compiled into the program when not building on Windows, since a type of the same
' name in another referenced assembly would clash with Mono's.
Namespace Global.System.DirectoryServices.ActiveDirectory
    Public Class ActiveDirectoryObjectNotFoundException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class Domain
        Public ReadOnly Property Name As String

        Private Sub New(name As String)
            Me.Name = name
        End Sub

        Public Shared Function GetComputerDomain() As Domain
            Dim system As New Management.ManagementObject("Win32_ComputerSystem")
            If Not CBool(system("PartOfDomain")) Then Throw New ActiveDirectoryObjectNotFoundException("The computer is not joined to a domain.")
            Return New Domain(CStr(system("Domain")))
        End Function
    End Class
End Namespace
