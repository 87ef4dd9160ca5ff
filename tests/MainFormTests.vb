''' <summary>
''' Tests the main form's startup text, its suggested computer name and its language switch, then
''' the account check behind btnTest. The form is opened or signed in through shared helpers. Each
''' button click is judged by the messages it returns and the log it writes. The account tests cover
''' a right, a wrong and an empty password, and the empty one must stop before any verification line
''' is logged.
''' </summary>
Public Class MainFormTests
    <Fact>
    Sub LoadShowsDomainComputerNameAndSteps()
        Using form = OpenMainForm()
            Assert.Equal("zalmetix.galvorio-elneren.com", Find(Of TextBox)(form, "txtDomain").Text)
            Dim log = Find(Of TextBox)(form, "txtLog").Text
            Assert.Contains("Current computer name: " & Environment.MachineName, log)
            Assert.Contains("Steps: 1. Validate Test", log)
            Assert.Equal("Domain Join Tool", form.Text)
            Assert.Equal("Rename Computer", Find(Of Button)(form, "renameBtn").Text)
        End Using
    End Sub

    <Fact>
    Sub UserNameFillsComputerNameWithSerialSuffix()
        Using form = OpenMainForm()
            Find(Of TextBox)(form, "txtUsername").Text = "jsmith"
            ' The suggested name is the user name, a hyphen and the serial number's last two
            ' characters, so jsmith gives "jsmith-" followed by those two.
            Assert.Equal("jsmith-" & form.LastTwoCharsOfSerialNumber, Find(Of TextBox)(form, "txtComputerName").Text)
        End Using
    End Sub

    <Fact>
    Sub LanguageButtonTogglesChineseAndBack()
        Using form = OpenMainForm()
            Click(form, "languageBtn")
            Assert.Equal("加域工具", form.Text)
            Assert.Equal("计算机重命名", Find(Of Button)(form, "renameBtn").Text)
            Assert.Equal("日志", Find(Of GroupBox)(form, "logGroupBox").Text)
            Click(form, "languageBtn")
            Assert.Equal("Domain Join Tool", form.Text)
            Assert.Equal("Log", Find(Of GroupBox)(form, "logGroupBox").Text)
        End Using
    End Sub
End Class

Public Class AccountCheckTests
    <Fact>
    Sub RightPasswordIsVerified()
        Using form = SignIn("jsmith", "Summer2026!")
            Assert.Equal({"Domain account verified successfully."}, Click(form, "btnTest"))
            Assert.Contains("Verifying the domain account...", Find(Of TextBox)(form, "txtLog").Text)
            Assert.Contains("] Domain account verified successfully.", Find(Of TextBox)(form, "txtLog").Text)
        End Using
    End Sub

    <Fact>
    Sub WrongPasswordFails()
        Using form = SignIn("jsmith", "Summer2025!")
            Assert.Equal({"Domain account verification failed."}, Click(form, "btnTest"))
        End Using
    End Sub

    <Fact>
    Sub EmptyPasswordWarnsWithoutBinding()
        Using form = SignIn("jsmith", "")
            Assert.Equal({"Please enter the domain, the user name and the password."}, Click(form, "btnTest"))
            ' The warning comes before the verification step, so none of that step's text reaches
            ' the log.
            Assert.DoesNotContain("Verifying", Find(Of TextBox)(form, "txtLog").Text)
        End Using
    End Sub
End Class
