''' <summary>
''' Instruction dialog whose eleven labels describe the tool's purpose and its rename, join and
''' administrator-group steps in order.
''' </summary>
Public Class Help
    ''' <summary>
    ''' Label text is chosen once, here, from LanguageHelper.currentCulture, so a later
    ''' ChangeCultureInfo shows only on a newly created Help. Any culture other than zh-CN gets the
    ''' English text.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()


        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If LanguageHelper.currentCulture.Name = "zh-CN" Then
            label1.Text = "H3C计算机加域工具说明"
            label2.Text = "本工具专为H3C计算机加入企业域环境设计，自动化执行以下关键操作："
            label3.Text = "1.计算机重命名（符合H3C命名规范）"
            label4.Text = "2.加入域控制器"
            label5.Text = "3.将域账号加入本地管理员组"
            label6.Text = "操作流程："
            label7.Text = "1.连接公司内网（有线/无线）"
            label8.Text = "2.输入域账号密码 → 点击【验证测试】"
            label9.Text = "3.验证通过 → 点击【计算机重命名】 → 自动重启生效"
            label10.Text = "4.重启后 → 点击【加域并加入管理组】 → 自动重启生效"
            label11.Text = "5.使用域账号登录计算机办公"

        Else
            label1.Text = "ZALMETIX Computer Domain Join Tool Description"
            label2.Text = "This tool is designed for ZALMETIX computers to join the corporate domain environment, automating the following key operations:"
            label3.Text = "1.Computer Renaming (according to ZALMETIX naming conventions)"
            label4.Text = "2.Joining the Domain Controller"
            label5.Text = "3.Adding the Domain Account to the Local Administrators Group"
            label6.Text = "Operation Procedure:"
            label7.Text = "1.Connect to the corporate internal network (wired/wireless)."
            label8.Text = "2.Enter domain account credentials → Click [Validate Test]."
            label9.Text = "3.After successful validation → Click [Rename Computer] → Automatic restart to apply changes."
            ' vbLf puts the note on a second line of the same label, and the Chinese text has no
            ' such note.
            label10.Text = "4.After restart → Click [Join Domain] → Automatic restart to apply changes." & vbLf & "Note: This will join domain and add user to administrators group"
            label11.Text = "5.Log in to the computer using the domain account for work."
        End If

    End Sub

    Private Sub Help_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub Help_FormClosed(sender As Object, e As FormClosedEventArgs)
        ' Setting OK on close makes ShowDialog return OK however the form is closed.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub Help_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs)

    End Sub
End Class
