' Runs a Windows Forms tool that checks domain credentials, renames the local computer and joins
' it to a domain, then puts the domain user in the local Administrators group. Each button handler
' first checks the credentials with an LDAP bind and search, then checks domain membership, then
' calls WMI Win32_ComputerSystem methods. The join needs two passes with a reboot between them.
' The first pass renames the computer, and the second joins only once the machine name already
' equals the requested name. Progress goes through LogMessage to a timestamped log box, and every
' caption comes from LanguageHelper so the form can switch language at run time.
Imports System.Management
Imports System.DirectoryServices.ActiveDirectory
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement

Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled once in MainForm_Load and read by txtUsername_TextChanged to build the suggested
    ''' computer name, so names typed before Load get an empty suffix.
    ''' </summary>
    Public LastTwoCharsOfSerialNumber As String = ""
    ''' <summary>
    ''' Shared, so it reads no form state and depends only on m_Shellwait.
    ''' </summary>
    Public Shared Function GetLastTwoCharsOfSerialNumber() As String
        ' A serial "ABC123" gives "23"; a trimmed serial shorter than two characters is taken whole.
        Return Strings.Right(m_Shellwait.SerialNumber().Trim, 2).Trim
    End Function

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        InitializeLanguage()
        ' The skin path is built from the process's current working directory, so starting the
        ' program from another folder changes which file is looked for.
        SkinEngine1.SkinFile = Environment.CurrentDirectory & "\Skins\DeepCyan.ssk"
    End Sub
    ''' <summary>
    ''' Reads every caption again from LanguageHelper, so calling it after a culture change relabels
    ''' the form in place; text already written to the log keeps its old language.
    ''' </summary>
    Private Sub InitializeLanguage()
        Me.Text = LanguageHelper.GetString("DomainJoinTitle")
        lblUsername.Text = LanguageHelper.GetString("UsernameLabel")
        lblPassword.Text = LanguageHelper.GetString("PasswordLabel")
        lblComputerName.Text = LanguageHelper.GetString("ComputerNameLabel")
        domainlabel.Text = LanguageHelper.GetString("DomainLabel")
        renameBtn.Text = LanguageHelper.GetString("RenameButton")
        btnRenameAndJoin.Text = LanguageHelper.GetString("BothButton")
        btnTest.Text = LanguageHelper.GetString("TestButton")
        languageBtn.Text = LanguageHelper.GetString("languageBtn")
        logGroupBox.Text = LanguageHelper.GetString("logLabel")
        lblServiceTitle.Text = LanguageHelper.GetString("lblServiceTitle")
        lblHotline.Text = LanguageHelper.GetString("lblHotline")
        lblEmail.Text = LanguageHelper.GetString("lblEmail")
    End Sub
    Private Sub MainForm_Load(sender As Object, e As EventArgs)
        ' Prefills the target domain, which the handlers read back trimmed from the text box.
        txtDomain.Text = "zalmetix.galvorio-elneren.com"
        LastTwoCharsOfSerialNumber = GetLastTwoCharsOfSerialNumber()
        LogMessage(String.Format(LanguageHelper.GetString("CurrentName"), System.Environment.MachineName))
        ' IsDomainJoined swallows all errors, so loading never fails here; the current domain is
        ' logged only when the machine reports one.
        Dim currentDomain = IsDomainJoined()
        If currentDomain.Joined = True Then
            LogMessage(String.Format(LanguageHelper.GetString("CurrentDomain"), currentDomain.Domain))
        End If
        LogMessage(LanguageHelper.GetString("order"))
    End Sub


    Private Sub btnTest_Click(sender As Object, e As EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            btnTest.Enabled = False
            Dim domain As String = txtDomain.Text.Trim()
            Dim username As String = txtUsername.Text.Trim()
            ' The password is kept untrimmed because leading or trailing spaces can belong to it,
            ' while domain and user name are trimmed.
            Dim password As String = txtPassword.Text

            If String.IsNullOrEmpty(domain) OrElse String.IsNullOrEmpty(username) OrElse String.IsNullOrEmpty(password) Then
                MessageBox.Show(LanguageHelper.GetString("RequiredFieldsMessage"), LanguageHelper.GetString("DomainJoinTitle"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The early Return still runs the Finally block, so the cursor and the button are
                ' restored.
                Return
            End If

            LogMessage(LanguageHelper.GetString("VerifyingCredentials"))
            ' A False here covers both wrong credentials and an unreachable domain, because
            ' ValidateWithLDAP maps every exception to False.
            If ValidateCredentials(domain, username, password) Then
                LogMessage(LanguageHelper.GetString("CredentiaVerificationSucceeded"))
                MessageBox.Show(LanguageHelper.GetString("CredentiaVerificationSucceeded"), LanguageHelper.GetString("DomainJoinTitle"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                LogMessage(LanguageHelper.GetString("CredentiaVerificationFailed"))
                MessageBox.Show(LanguageHelper.GetString("CredentiaVerificationFailed"), LanguageHelper.GetString("DomainJoinTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            LogMessage(LanguageHelper.GetString("CredentiaVerificationFailed") & ": " & ex.Message)
            MessageBox.Show(LanguageHelper.GetString("CredentiaVerificationFailed"), LanguageHelper.GetString("DomainJoinTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            btnTest.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Join To Domain
    ''' 加入域
    ''' </summary>
    ''' <param name="domain"></param>
    ''' <param name="username"></param>
    ''' <param name="password"></param>
    ''' <param name="computerName"></param>
    ''' <returns> 4： Success; 5： 已连接到另一个工作站或域  
    '''           0： 失败
    ''' </returns>
    Private Function JoinDomain(domain As String, username As String, password As String, computerName As String) As Integer
        ' Binds to this machine's own Win32_ComputerSystem instance by its current name;
        ' PacketPrivacy, Impersonate and EnablePrivileges let the WMI call run with the caller's
        ' rights and privileges.
        Dim computerSystem As New ManagementObject($"Win32_ComputerSystem.Name='{Environment.MachineName}'")
        computerSystem.Scope.Options.Authentication = AuthenticationLevel.PacketPrivacy
        computerSystem.Scope.Options.Impersonation = ImpersonationLevel.Impersonate
        computerSystem.Scope.Options.EnablePrivileges = True

        Dim inParams = computerSystem.GetMethodParameters("JoinDomainOrWorkgroup")
        inParams("Name") = domain ' 需要提供域或者工作组名称
        inParams("Password") = password
        ' The account is always qualified with the fixed ZALMETIX prefix, not with the domain
        ' argument.
        inParams("UserName") = "zalmetix\" & username
        '表示同时将计算机帐户加入到域，并在域中创建计算机帐户（0x01 与 0x02 组合）。
        inParams("FJoinOptions") = 3
        Dim outParams = computerSystem.InvokeMethod("JoinDomainOrWorkgroup", inParams, Nothing)

        ' The WMI out-parameter ReturnValue is an unsigned 32-bit value, so DirectCast to UInt32
        ' matches its boxed type.
        Dim retVal As UInt32 = DirectCast(outParams("ReturnValue"), UInt32)
        ' Only for this one return code, the join is retried once with FJoinOptions 1 alone, with
        ' the same name, user and password; its result replaces the first one.
        If retVal = &H8B0& Then
            inParams("FJoinOptions") = 1
            outParams = computerSystem.InvokeMethod("JoinDomainOrWorkgroup", inParams, Nothing)
            retVal = DirectCast(outParams("ReturnValue"), UInt32)
        End If
        ' Maps the WMI code into the method's own scale: 0 becomes 4, 2691 becomes 5, and any
        ' other code becomes 0, so callers test result > 0 for success.
        If retVal = 0 Then  ' 0 表示成功
            Return 4
        ElseIf retVal = 2691 Then
            Return 5
        Else
            ' 处理错误
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Domain.GetComputerDomain throws when the machine is not in a domain, and every exception is
    ''' caught, so callers always get a DomainInfo; Joined is True only when a non-empty domain name
    ''' came back.
    ''' </summary>
    Public Function IsDomainJoined() As DomainInfo
        Dim result As New DomainInfo()

        Try
            ' 获取当前机器所在域的信息
            Dim computerDomain As Domain = Domain.GetComputerDomain()
            result.Domain = computerDomain.Name
            result.Joined = Not String.IsNullOrEmpty(computerDomain.Name)

            Return result
        Catch ex As ActiveDirectoryObjectNotFoundException
            ' 机器不在域中
            result.Joined = False

            Return result
        Catch ex As Exception
            ' 处理其他异常
            result.Joined = False
            Return result
        End Try
    End Function
    ''' <summary>
    ''' 验证凭据是否有效
    ''' </summary>
    ''' <param name="domain">域名</param>
    ''' <param name="username">用户名</param>
    ''' <param name="password">密码</param>
    ''' <returns>凭据无效返回False，凭据有效返回True</returns>
    Public Function ValidateWithLDAP(domain As String, username As String, password As String) As Boolean
        Try
            ' 构建LDAP服务URL
            Using directoryEntry As New DirectoryEntry("LDAP://" & domain, domain & "\" & username, password)
                ' 搜索该域下的用户
                Using searcher As New DirectorySearcher(directoryEntry)
                    ' The user name is escaped before it goes into the filter, so characters such
                    ' as * or ( are matched literally and cannot widen the search.
                    searcher.Filter = "(sAMAccountName=" & EscapeLdapFilterValue(username) & ")"
                    Dim searchResult As SearchResult = searcher.FindOne()
                    Return searchResult IsNot Nothing ' 如果找到用户，则身份验证成功
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Escapes the LDAP filter special characters as backslash plus two hex digits, after the LDAP
    ''' string filter standard. For example "a*b(c)" becomes "a\2ab\28c\29". Nothing gives an empty
    ''' string.
    ''' </summary>
    Private Shared Function EscapeLdapFilterValue(value As String) As String
        If value Is Nothing Then Return ""
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In value
            Select Case ch
                ' The backslash comes first in the cases only for readability; each character is
                ' handled once, so an escape that was already added is never escaped again.
                Case "\"c
                    sb.Append("\5c")
                Case "*"c
                    sb.Append("\2a")
                Case "("c
                    sb.Append("\28")
                Case ")"c
                    sb.Append("\29")
                Case ChrW(0)
                    sb.Append("\00")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' One place through which all three handlers check credentials, so changing the check here
    ''' changes them all.
    ''' </summary>
    Private Function ValidateCredentials(domain As String, username As String, password As String) As Boolean
        ' 用于验证用户名和密码是否有效，这可能涉及到域控的通信
        Return ValidateWithLDAP(domain, username, password)
    End Function

    Private Sub LogMessage(message As String)
        ' 输出日志消息到文本框
        If txtLog.InvokeRequired Then
            Invoke(New Action(Of String)(AddressOf LogMessage), message)
        Else
            txtLog.AppendText($"[{DateTime.Now:HH:mm:ss}] {message}" & vbCrLf)
            ' Keeps the newest line visible after each append.
            txtLog.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' With the serial suffix "23", typing "alice" suggests "alice-23"; any manual edit of the
    ''' computer name is overwritten by the next keystroke in the user name.
    ''' </summary>
    Private Sub txtUsername_TextChanged(sender As Object, e As EventArgs)
        ' 更改用户名时，更新计算机名称
        txtComputerName.Text = txtUsername.Text & "-" & LastTwoCharsOfSerialNumber

    End Sub

    Private Sub btnRenameAndJoin_Click(sender As Object, e As EventArgs)
        ' 实现一体化功能：改名并加入域
        Try
            Dim domain As String = txtDomain.Text.Trim()
            Dim username As String = txtUsername.Text.Trim()
            Dim password As String = txtPassword.Text
            Dim computerName As String = txtComputerName.Text.Trim()

            ' Credentials are checked again here, not remembered from btnTest, so each action
            ' checks them itself.
            If Not ValidateCredentials(domain, username, password) Then
                MessageBox.Show(LanguageHelper.GetString("CredentiaVerificationFailed"), LanguageHelper.GetString("DomainJoinTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            '修改用户名后，需要先改名并重启：
            'HKEY_LOCAL_MACHINE\System\CurrentControlSet\Control\ComputerName\ComputerName\ComputerName
            If Not String.Equals(System.Environment.MachineName, computerName, StringComparison.OrdinalIgnoreCase) Then
                MessageBox.Show(LanguageHelper.GetString("WarnRename"), LanguageHelper.GetString("Warning"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            Dim isInDomain As Boolean = DoMainApi.IsInDomain(domain)
            If isInDomain = False Then
                LogMessage(String.Format(LanguageHelper.GetString("JoinStart"), computerName, domain))

                ' The raw txtDomain.Text and txtPassword.Text are passed here, not the values read
                ' above; the domain text is therefore not trimmed.
                Dim result = JoinDomain(txtDomain.Text, username, txtPassword.Text, computerName)

                ' Both 4 and 5 count as success and go on to add the user to the Administrators
                ' group.
                If result > 0 Then
                    '4： Success; 5： 已连接到另一个工作站或域
                    LogMessage($"{result}{LanguageHelper.GetString("NoticeJoinSuccess")}")
                    '加入域成功后执行加入管理员组命令：
                    If AddUserToLocalAdminGroup(txtDomain.Text, username, txtPassword.Text) Then
                        LogMessage(LanguageHelper.GetString("joinGroupSucess"))
                        Dim dr = MessageBox.Show(LanguageHelper.GetString("ActionSuccess"), LanguageHelper.GetString("Success"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If dr = DialogResult.Yes Then
                            ' Restarts at once with no delay, and only when the user answers Yes.
                            Process.Start("shutdown", "/r /t 0")
                        End If
                    Else
                        LogMessage(LanguageHelper.GetString("groupFailed"))
                        MessageBox.Show(LanguageHelper.GetString("groupFailed"), LanguageHelper.GetString("DomainJoinTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                Else
                    ' 失败
                    LogMessage(LanguageHelper.GetString("JoinErrorMsg"))
                    MessageBox.Show(LanguageHelper.GetString("JoinErrorMsg"), LanguageHelper.GetString("DomainJoinTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            Else
                ' Both this and the WMI join path are skipped when DoMainApi.IsInDomain reports
                ' membership; the message always names the fixed domain, whatever was typed.
                LogMessage(String.Format(LanguageHelper.GetString("AlreadyJoinedMessage"), "ZALMETIX"))
                MessageBox.Show(String.Format(LanguageHelper.GetString("AlreadyJoinedMessage"), "ZALMETIX"), LanguageHelper.GetString("Success"), MessageBoxButtons.OK, MessageBoxIcon.Information)


            End If

        Catch ex As Exception
            LogMessage(LanguageHelper.GetString("ActionFailed") & ": " & ex.Message)
            MessageBox.Show(LanguageHelper.GetString("ActionFailed"), LanguageHelper.GetString("Failed"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' 更改计算机名称
    ''' </summary>
    ''' <param name="newName"></param>
    ''' <returns>0： 失败
    '''1： 成功 
    '''2: 需要重启</returns>
    Public Function RenameComputer(newName As String) As Integer
        ' Returns 1 when the name is unchanged, 2 when WMI renamed it (a reboot is needed), 0 when
        ' WMI reported an error and -1 when an exception was thrown; renameBtn_Click treats 0 and
        ' -1 alike.
        Try
            ' 如果新名称与当前计算机名相同，则不执行任何操作
            'Make sure to reboot after calling this method before performing a join operation.
            If String.Equals(System.Environment.MachineName, newName, StringComparison.OrdinalIgnoreCase) Then
                Return 1
            End If


            Dim computerSystem As New ManagementObject($"Win32_ComputerSystem.Name='{Environment.MachineName}'")
            computerSystem.Scope.Options.Authentication = AuthenticationLevel.PacketPrivacy
            computerSystem.Scope.Options.Impersonation = ImpersonationLevel.Impersonate
            computerSystem.Scope.Options.EnablePrivileges = True

            Dim inParams = computerSystem.GetMethodParameters("Rename")
            inParams("Name") = newName

            Dim outParams = computerSystem.InvokeMethod("Rename", inParams, Nothing)

            ' The new name takes effect only after a restart, which is why a zero result is
            ' reported as 2 and not 1.
            Dim retVal As UInt32 = DirectCast(outParams("ReturnValue"), UInt32)
            If retVal = 0 Then  ' 0 表示成功
                Return 2
            Else
                ' 处理错误
                LogMessage($"{LanguageHelper.GetString("RenameFailedMessage")}: {retVal}")
                Return 0
            End If

        Catch ex As Exception
            LogMessage(LanguageHelper.GetString("RenameFailedMessage") & ": " & ex.Message)
            Return -1
        End Try
    End Function


    ''' <summary>
    ''' Tries three ways in turn: a hidden net localgroup command that is then checked through
    ''' findstr, then AddUser over ADSI, then AccountManagement with the given domain credentials.
    ''' Any exception in the last way falls back to AddUser once more.
    ''' </summary>
    Private Function AddUserToLocalAdminGroup(domain As String, username As String, pwd As String) As Boolean
        ' Runs on the UI thread from btnRenameAndJoin_Click, so the form stops responding during
        ' this pause and during the one after the command.
        System.Threading.Thread.Sleep(3000)  ' 暂停3秒钟
        Dim memberLine As String = ""
        ' The name is checked before it is pasted into a shell command line. Names that fail the
        ' check skip the command, leave memberLine empty, and go to the fallbacks.
        If IsSafeAccountName(username) Then
            m_Shellwait.ShellWait("net localgroup Administrators ZALMETIX\" & username & " /add", AppWinStyle.Hide)
            System.Threading.Thread.Sleep(1000)
            ' findstr prints every line that contains the name as a substring; only a line that is
            ' exactly ZALMETIX\name is taken as membership.
            Dim res = m_Shellwait.RunCmd("net localgroup Administrators | findstr " & username)
            For Each line As String In res.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If String.Equals(line.Trim, "ZALMETIX\" & username, StringComparison.OrdinalIgnoreCase) Then memberLine = line.Trim
            Next
        End If
        '将 用户name 添加到本地管理员组:
        If String.IsNullOrEmpty(memberLine) = False Then
            LogMessage("已成功将" & username & " 添加到本地管理员组!")
            Return True
        Else
            ' If this ADSI attempt fails too, control drops through to the AccountManagement way
            ' below instead of returning.
            If AddUser(domain, username) Then
                LogMessage("已成功将 " & username & " 添加到本地管理员组!")
                Return True

            End If
        End If




        Try
            ' 打开本地计算机的管理员组
            Using ctx = New PrincipalContext(ContextType.Machine)
                ' S-1-5-32-544 is the well-known SID of the built-in Administrators group, so the
                ' lookup works whatever language the group name is in.
                Dim group As GroupPrincipal = GroupPrincipal.FindByIdentity(ctx, IdentityType.Sid, "S-1-5-32-544")

                If group Is Nothing Then
                    LogMessage("错误：找不到本地管理员组")
                    Return False
                Else
                    LogMessage("找到本地管理员组:" & group.Name)
                    ' 构造域用户
                    Using dmCtx As New PrincipalContext(ContextType.Domain, domain, username, pwd)
                        '1、找到用户
                        Dim user As UserPrincipal = UserPrincipal.FindByIdentity(dmCtx, IdentityType.SamAccountName, username)

                        If user Is Nothing Then
                            LogMessage("错误：找不到域用户 " & domain & "\" & username)
                            Return False
                        End If
                        LogMessage("找到域控中用户:" & user.Name)

                        '2、添加域用户到本地组
                        group.Members.Add(dmCtx, IdentityType.Sid, user.Sid.Value)
                        LogMessage("域控Add用户")

                        group.Save() '将改回的组保存
                        LogMessage("已成功将 " & domain & "\" & username & " 添加到本地管理员组")
                        Return True
                    End Using
                End If
            End Using
        Catch ex As Exception
            LogMessage("添加用户到管理员组失败: " & ex.Message)

            ' Any failure while finding or saving is logged and then retried once through ADSI,
            ' whose result becomes the result of this method.
            Return AddUser(domain, username)
        End Try

    End Function
    ''' <summary>
    ''' Allows only letters, digits, dot, hyphen and underscore. "j.doe" passes, while "a b",
    ''' "a&amp;b" and an empty or Nothing name fail. Char.IsLetterOrDigit also accepts non-ASCII
    ''' letters.
    ''' </summary>
    Private Shared Function IsSafeAccountName(name As String) As Boolean
        If String.IsNullOrEmpty(name) Then Return False
        For Each ch As Char In name
            If Not (Char.IsLetterOrDigit(ch) OrElse ch = "."c OrElse ch = "-"c OrElse ch = "_"c) Then
                Return False
            End If
        Next
        Return True
    End Function
    Public Function AddUser(domain As String, username As String) As Boolean
        Try
            ' The WinNT provider's <sid=...> form binds to the local Administrators group by its
            ' well-known SID instead of its localized name.
            Using localGroupEntry As New DirectoryEntry("WinNT://<sid=s-1-5-32-544>,group")
                ' Like JoinDomain, the user path always uses the fixed ZALMETIX prefix; the domain
                ' parameter is not used here.
                Dim userPath As String = "WinNT://ZALMETIX/" & username & ",user" ' 通过 SAM 帐号名称找到用户
                localGroupEntry.Invoke("Add", userPath)
                localGroupEntry.CommitChanges()
                LogMessage("[ADSI] 用户 " & username & " 已添加")
                Return True
            End Using
        Catch
            Return False
        End Try
    End Function

    Private Sub renameBtn_Click(sender As Object, e As EventArgs)
        ' 更改计算机名称
        Try
            Me.Cursor = Cursors.WaitCursor
            renameBtn.Enabled = False
            Dim domain As String = txtDomain.Text.Trim()
            Dim username As String = txtUsername.Text.Trim()
            Dim password As String = txtPassword.Text
            Dim computerName As String = txtComputerName.Text.Trim()

            If Not ValidateCredentials(domain, username, password) Then
                MessageBox.Show(LanguageHelper.GetString("CredentiaVerificationFailed"), LanguageHelper.GetString("DomainJoinTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' Renaming is offered only while the machine is outside the domain.
            Dim isInDomain As Boolean = DoMainApi.IsInDomain(domain)
            If isInDomain = False Then
                Dim renameResult = RenameComputer(computerName)
                ' Result 1 means the name already matches, so no reboot is needed and the join
                ' handler can run at once in the same session.
                If renameResult = 1 Then
                    '1： 成功 
                    LogMessage(LanguageHelper.GetString("RenameSuccessMessage"))
                    Dim dr = MessageBox.Show(LanguageHelper.GetString("RenameSuccessBox"), LanguageHelper.GetString("Success"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If dr = DialogResult.Yes Then
                        ' Calls the join handler directly with Nothing arguments; it reads only
                        ' the text boxes, so the missing sender and event args are not used.
                        btnRenameAndJoin_Click(Nothing, Nothing)
                    End If
                ElseIf renameResult > 1 Then

                    LogMessage(LanguageHelper.GetString("RenameSuccessMessage2"))
                    Dim dr = MessageBox.Show(LanguageHelper.GetString("RenameSuccessBox2"), LanguageHelper.GetString("Success"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If dr = DialogResult.Yes Then

                        Process.Start("shutdown", "/r /t 0")
                    End If
                Else
                    ' 失败
                    MessageBox.Show(LanguageHelper.GetString("RenameFailedMessage"), LanguageHelper.GetString("DomainJoinTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            Else
                LogMessage(String.Format(LanguageHelper.GetString("AlreadyJoinedMessage"), "ZALMETIX"))
                MessageBox.Show(String.Format(LanguageHelper.GetString("AlreadyJoinedMessage"), "ZALMETIX"), LanguageHelper.GetString("Success"), MessageBoxButtons.OK, MessageBoxIcon.Information)


            End If

        Catch ex As Exception
            LogMessage(LanguageHelper.GetString("RenameFailedMessage") & ": " & ex.Message)
            MessageBox.Show(LanguageHelper.GetString("RenameFailedMessage"), LanguageHelper.GetString("Failed"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            Me.Cursor = Cursors.Default
            renameBtn.Enabled = True
        End Try
    End Sub

    Private Sub txtComputerName_TextChanged(sender As Object, e As EventArgs)

    End Sub
    Private Sub languageBtn_Click(sender As Object, e As EventArgs)
        Try

            Me.Cursor = Cursors.WaitCursor
            languageBtn.Enabled = False
            ' The culture is changed first so the following InitializeLanguage reads strings in
            ' the new language; Finally restores the button even if either call throws.
            LanguageHelper.ChangeCultureInfo()

            InitializeLanguage()

        Finally
            Me.Cursor = Cursors.Default
            languageBtn.Enabled = True

        End Try
    End Sub

    Private Sub helpBtn_Click(sender As Object, e As EventArgs)
    End Sub
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="FindWindow")>
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="BringWindowToTop")>
    Private Shared Function BringWindowToTop(ByVal hWnd As IntPtr) As Integer
    End Function

    Private Sub MainForm_HelpButtonClicked(sender As Object, e As ComponentModel.CancelEventArgs)
        Try
            ' Looks for an open help window by its exact title, so a second click raises the
            ' existing window instead of opening another one.
            Dim helpWindow = FindWindow(vbNullString, "使用说明")
            If helpWindow <> IntPtr.Zero Then
                BringWindowToTop(helpWindow)
                Return
            End If
            Dim helpForm As New Help()
            ' The help form is modal and the form is shown again only on OK; any exception,
            ' including one from Help, is silently ignored.
            If helpForm.ShowDialog() = DialogResult.OK Then
                Me.Show()
            End If
            helpForm.Dispose()
        Catch ex As Exception
        End Try
    End Sub

#Region "Model Domain Functions"
    ''' <summary>
    ''' Declared Ansi so the string is marshaled as ANSI, matching the SetComputerNameExA entry
    ''' point that the Alias names.
    ''' </summary>
    Public Declare Ansi Function apiSetComputerNameEx Lib "kernel32.dll" Alias "SetComputerNameExA" (ByVal [type] As Integer, _
    ByVal lpComputerName As String) As Integer

#End Region

End Class
