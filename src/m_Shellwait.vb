' Provides system helpers: reading the BIOS serial number through WMI, starting a program and
' pumping messages until it ends, and running a cmd.exe command to capture its text. It also
' checks whether the installed OS caption matches a given string and writes a startup config for
' activationproxy.exe in the application folder. The members share no state and can be called in
' any order.
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Management
Imports System.IO

Module m_Shellwait

    Public ReadOnly Property SerialNumber As String
        Get
            Dim returnString As String = String.Empty
            Try
                Dim mgmtSearcher As New ManagementObjectSearcher("SELECT * FROM Win32_BIOS")
                Dim mgmtObjects As ManagementObjectCollection
                mgmtObjects = mgmtSearcher.Get()
                ' With several BIOS objects the last serial wins, and with none the result stays
                ' empty. A null serial makes ToString throw, so the Catch returns NA.
                For Each mObj As ManagementObject In mgmtObjects
                    returnString = mObj("SerialNumber").ToString()
                Next
                mgmtObjects.Dispose()
                mgmtSearcher.Dispose()
            Catch
                returnString = "NA"
            End Try
            Return returnString
        End Get
    End Property

    Declare Function GetProcessVersion Lib "kernel32" (ByVal ProcessId As Integer) As Integer
    Public Function ShellWait(ByVal strPath As String, ByVal ShellWinState As AppWinStyle) As Integer
        Dim pid As Integer
        pid = Shell(strPath, ShellWinState, False)
        ' GetProcessVersion returns 0 once the process ID no longer names a running process, so
        ' this polls while DoEvents keeps the form responsive. The function then returns 0
        ' whatever the child's exit code.
        Do While GetProcessVersion(pid) <> 0
            Application.DoEvents()
        Loop
        Return 0
    End Function

    Public Function RunCmd(cmd As String) As String
        Dim psi As New ProcessStartInfo("cmd.exe")
        With psi
            .Arguments = ("/C " + cmd)
            .RedirectStandardError = True
            .RedirectStandardOutput = True
            .UseShellExecute = False
            .CreateNoWindow = True
        End With
        Dim p As Process = Process.Start(psi)
        ' Standard error is read while standard output is, so a child that fills one pipe never waits.
        Dim errRead = p.StandardError.ReadToEndAsync()
        Dim output As String = p.StandardOutput.ReadToEnd()
        Dim err As String = errRead.Result
        p.WaitForExit()
        p.Dispose()
        ' Standard output is preferred, and error text is returned only when standard output is
        ' empty, so the two are never combined.
        If output.Length <> 0 Then
            Return output
        ElseIf err.Length <> 0 Then
            Return err
        Else
            Return ""
        End If
    End Function
    Public Function OsIsExist(strOsVer As String) As Boolean
        Dim WMIInst As Object
        Dim InstSet As Object

        WMIInst = GetObject("winmgmts:\\.\root\CIMV2")
        ' Backslashes and single quotes are escaped for the WQL string literal, so an input of
        ' Windows 10 gives Caption Like '%Windows 10%'. Percent signs and underscores in the input
        ' still act as wildcards.
        Dim safeOsVer As String = Replace(Replace(strOsVer, "\", "\\"), "'", "\'")
        InstSet = WMIInst.ExecQuery("SELECT * FROM Win32_OperatingSystem Where Caption Like '%" & safeOsVer & "%'")
        Return InstSet.Count > 0
    End Function

    Public Sub genConfigFile()
        ' Any existing file is removed first so the written content replaces it.
        If File.Exists(Application.StartupPath & "\activationproxy.exe.config") = True Then
            File.Delete(Application.StartupPath & "\activationproxy.exe.config")
        End If
        Dim strContent As String =
            "<?xml version=""1.0""?>" & vbCrLf &
            "<configuration>" & vbCrLf &
            "<startup useLegacyV2RuntimeActivationPolicy=""true"">" & vbCrLf &
            "    <supportedRuntime version=""v4.0"" sku="".NETFramework,Version=v4.0""/>" & vbCrLf &
            "</startup>" & vbCrLf &
            "</configuration>"
        Dim strContentLines As String() = strContent.Split(vbCrLf)
        Using sw As New StreamWriter(Application.StartupPath & "\activationproxy.exe.config")
            For Each strContentLine As String In strContentLines
                sw.WriteLine(strContentLine)
            Next
        End Using
    End Sub

End Module
