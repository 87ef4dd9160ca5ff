''' <summary>
''' Checks the step that puts the domain account into the local Administrators group, and a shell
''' command runner. A user name with a space goes in as ZALMETIX\mary ann through the
''' rename-and-join button. If the user is removed from the users file between the join and that
''' step, only the group failure message is shown and the group file is unchanged. A command that
''' floods standard error must still return within 20 seconds.
''' </summary>
Public Class AdministratorsTests
    <Fact>
    Sub JoinAddsAnUnsafeNameThroughAccountManagement()
        Reset("mary ann-2M")
        Using form = SignIn("mary ann", "Spring 2026")
            Click(form, "btnRenameAndJoin", DialogResult.No)
            Assert.Contains("已成功将 zalmetix.galvorio-elneren.com\mary ann 添加到本地管理员组", Find(Of TextBox)(form, "txtLog").Text)
            Assert.Equal("Administrator" & vbLf & "ZALMETIX\mary ann", Read("groups/Administrators"))
        End Using
    End Sub

    <Fact>
    Sub AUserThatTheDomainLacksGivesGroupFailed()
        Reset("jsmith-2M")
        Using form = SignIn("jsmith", "Summer2026!")
            ' The account leaves the domain right after the join, before the Administrators step.
            Dim log = Find(Of TextBox)(form, "txtLog")
            AddHandler log.TextChanged, Sub() If log.Text.Contains("joined the domain.") Then Write("users", "lwang:Welcome#88")
            Assert.Equal({"Could not add the account to the local Administrators group."}, Click(form, "btnRenameAndJoin"))
            Assert.Equal("Administrator", Read("groups/Administrators"))
        End Using
    End Sub

    <Fact>
    Sub ACommandThatWritesMuchToStandardErrorEnds()
        Dim runCmd = GetType(MainForm).Assembly.GetType("AutoDomainJoinTool.m_Shellwait").GetMethod("RunCmd")
        Dim run = Threading.Tasks.Task.Run(Function() CStr(runCmd.Invoke(Nothing, {"seq 100000 1>&2"})))
        Assert.True(run.Wait(20000))
        ' The last line written to standard error appears at the end of the result, so standard
        ' error is captured as well as standard output.
        Assert.EndsWith(vbLf & "100000", run.Result.TrimEnd())
    End Sub
End Class
