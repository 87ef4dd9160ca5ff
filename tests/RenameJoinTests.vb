Public Class RenameTests
    <Fact>
    Sub RenameRecordsTheNewNameAndOffersRestart()
        Reset("OLDPC")
        Using form = SignIn("jsmith", "Summer2026!")
            Assert.Equal({"The computer was renamed. Restart now?"}, Click(form, "renameBtn", DialogResult.No))
            Assert.Equal("jsmith-2M", Read("pending-name"))
        End Using
    End Sub

    <Fact>
    Sub RenameToTheSameNameOffersTheJoin()
        Reset("jsmith-2M")
        Using form = SignIn("jsmith", "Summer2026!")
            Assert.Equal({"The computer already has this name. Join the domain now?"}, Click(form, "renameBtn", DialogResult.No))
            ' With the name already in place no rename is recorded, so the pending-name file never
            ' appears.
            Assert.False(IO.File.Exists(IO.Path.Combine(Environment.GetEnvironmentVariable("SIMULATED_MACHINE"), "pending-name")))
        End Using
    End Sub
End Class

Public Class JoinTests
    <Fact>
    Sub JoinJoinsTheDomainAndAddsTheUserThroughNet()
        Reset("jsmith-2M")
        Using form = SignIn("jsmith", "Summer2026!")
            Assert.Equal({"The computer has joined the domain and the account is in the local Administrators group. Restart now?"}, Click(form, "btnRenameAndJoin", DialogResult.No))
            Dim log = Find(Of TextBox)(form, "txtLog").Text
            Assert.Contains("Joining computer jsmith-2M to the domain zalmetix.galvorio-elneren.com...", log)
            Assert.Contains("4: joined the domain.", log)
            Assert.Contains("已成功将jsmith 添加到本地管理员组!", log)
            Assert.Equal("zalmetix.galvorio-elneren.com", Read("domain"))
            Assert.Equal("jsmith-2M", Read("computers"))
            Assert.Equal("Administrator" & vbLf & "ZALMETIX\jsmith", Read("groups/Administrators"))
        End Using
        Using form = OpenMainForm()
            Assert.Contains("Current domain: zalmetix.galvorio-elneren.com", Find(Of TextBox)(form, "txtLog").Text)
        End Using
    End Sub

    <Fact>
    Sub JoinWhenAlreadyJoinedSaysSo()
        Reset("jsmith-2M")
        Write("domain", "zalmetix.galvorio-elneren.com")
        Using form = SignIn("jsmith", "Summer2026!")
            Assert.Equal({"This computer is already joined to the domain ZALMETIX."}, Click(form, "btnRenameAndJoin"))
        End Using
    End Sub

    <Fact>
    Sub JoinBeforeTheRenameWarns()
        Reset("OLDPC")
        Using form = SignIn("jsmith", "Summer2026!")
            Assert.Equal({"The computer does not have the new name yet. Rename the computer and restart first."}, Click(form, "btnRenameAndJoin"))
            Assert.Equal("WORKGROUP", Read("domain"))
        End Using
    End Sub

    <Fact>
    Sub JoinWithAnExistingComputerAccountRetriesWithoutCreatingIt()
        Reset("jsmith-2M")
        Write("computers", "jsmith-2M")
        Using form = SignIn("jsmith", "Summer2026!")
            Click(form, "btnRenameAndJoin", DialogResult.No)
            Assert.Contains("4: joined the domain.", Find(Of TextBox)(form, "txtLog").Text)
            Assert.Equal("zalmetix.galvorio-elneren.com", Read("domain"))
        End Using
    End Sub
End Class

Public Class DoMainApiTests
    <Fact>
    Sub SetDomainMembershipJoinsOnceAndIsInDomainFollows()
        Reset("lwang-2M")
        Dim err As String = Nothing
        Assert.False(DoMainApi.IsInDomain("zalmetix.galvorio-elneren.com"))
        Assert.True(DoMainApi.SetDomainMembership("zalmetix.galvorio-elneren.com", "lwang", "Welcome#88", err))
        Assert.Equal("successful", err)
        Assert.True(DoMainApi.IsInDomain("zalmetix.galvorio-elneren.com"))
        ' A second call still returns True, and only the message shows that nothing was done.
        Assert.True(DoMainApi.SetDomainMembership("zalmetix.galvorio-elneren.com", "lwang", "Welcome#88", err))
        Assert.Equal("The machine is already joined to the domain", err)
    End Sub

    <Fact>
    Sub JoinDomainThenUnJoinDomainToAWorkgroup()
        Reset("lwang-2M")
        Assert.True(DoMainApi.JoinDomain("zalmetix.galvorio-elneren.com", "lwang", "Welcome#88"))
        Assert.Equal("zalmetix.galvorio-elneren.com", Read("domain"))
        Assert.True(DoMainApi.UnJoinDomain("HOME", "lwang", "Welcome#88"))
        Assert.Equal("HOME", Read("domain"))
        Assert.False(DoMainApi.UnJoinDomain("HOME", "lwang", "Welcome#88"))
    End Sub
End Class
