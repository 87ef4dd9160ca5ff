Imports System.ComponentModel
Imports System.Reflection

Public Class HelpTests
    ''' <summary>Raises the caption's help button, as the window manager would.</summary>
    Private Shared Function PressHelp(form As MainForm) As List(Of String)
        ' OnHelpButtonClicked is protected on Form, so it can only be called through reflection
        ' with the NonPublic and Instance flags.
        Return Raise(Sub() GetType(Form).GetMethod("OnHelpButtonClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {New CancelEventArgs()}))
    End Function

    <Fact>
    Sub HelpOpensInTheCurrentLanguage()
        Using form = OpenMainForm()
            Assert.Equal({"使用说明" & vbLf & "ZALMETIX Computer Domain Join Tool Description" & vbLf & "5.Log in to the computer using the domain account for work."}, PressHelp(form))
            Assert.Equal(DialogResult.OK, LastHelp.DialogResult)
            Click(form, "languageBtn")
            ' After the language button, the second and last lines of the help text switch to
            ' Chinese, while the first line is the same in both languages.
            Assert.Equal({"使用说明" & vbLf & "H3C计算机加域工具说明" & vbLf & "5.使用域账号登录计算机办公"}, PressHelp(form))
        End Using
    End Sub
End Class
