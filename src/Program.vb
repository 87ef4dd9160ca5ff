' Starts the Windows Forms application only when the current user holds the built-in
' Administrators role. Otherwise it shows a localized error from the embedded resources and exits.
' LanguageHelper is initialised before MainForm is created and run.
Imports System.Windows.Forms
Imports System.Security.Principal
Imports System.Resources

Module Program
    ''' <summary>
    ''' The base name must match the embedded resource name, or GetString throws
    ''' MissingManifestResourceException.
    ''' </summary>
    Private resourceManager As New ResourceManager("AutoDomainJoinTool.Properties.Resources", GetType(Program).Assembly)

    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' Check for administrator privileges
        If Not IsRunningAsAdministrator() Then
            MessageBox.Show(resourceManager.GetString("AdminRequiredMessage"), resourceManager.GetString("FormTitle"),
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        LanguageHelper.Init()
        Application.Run(New MainForm())
    End Sub

    Private Function IsRunningAsAdministrator() As Boolean
        Dim identity = WindowsIdentity.GetCurrent()
        Dim principal = New WindowsPrincipal(identity)
        Return principal.IsInRole(WindowsBuiltInRole.Administrator)
    End Function
End Module
