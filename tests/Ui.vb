Imports System.Globalization
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens MainForm as Program.Main does, finds its controls by name, and answers the message
''' boxes that a click raises.
''' </summary>
Module Ui
    Function OpenMainForm() As MainForm
        LanguageHelper.currentCulture = New CultureInfo("en-US")
        LanguageHelper.Init()
        Dim form As New MainForm()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function Find(Of T As Control)(form As Form, name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>The Help window that the last Raise closed.</summary>
    Public LastHelp As Form

    Function Click(form As Form, buttonName As String, ParamArray answers() As DialogResult) As List(Of String)
        Return Raise(Sub() Find(Of Button)(form, buttonName).PerformClick(), answers)
    End Function

    ''' <summary>
    ''' Runs the action and gives each message box it raises the next answer (OK when none is
    ''' left); a Help window it opens is closed. Returns the texts of the boxes and Help windows.
    ''' </summary>
    Function Raise(action As Action, ParamArray answers() As DialogResult) As List(Of String)
        Dim texts As New List(Of String)
        Dim left As New Queue(Of DialogResult)(answers)
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    If box.GetType().Name = "MessageBoxForm" AndAlso answered.Add(box) Then
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.DialogResult = If(left.Count > 0, left.Dequeue(), DialogResult.OK)
                        Exit For
                    ElseIf TypeOf box Is Help AndAlso answered.Add(box) Then
                        texts.Add(box.Text & vbLf & Find(Of Label)(box, "label1").Text & vbLf & Find(Of Label)(box, "label11").Text)
                        LastHelp = box
                        box.Close()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        action()
        timer.Stop()
        Return texts
    End Function
End Module

''' <summary>
''' The simulated machine of stubs/machine, in the folder named by SIMULATED_MACHINE. The tests run
''' in their own UTS namespace (run.sh test), so the host name they set is theirs alone.
''' </summary>
Module Machine
    ReadOnly Folder As String = Environment.GetEnvironmentVariable("SIMULATED_MACHINE")

    Sub Reset(Optional name As String = "OLDPC")
        If Folder Is Nothing Then Throw New InvalidOperationException("Run the tests with: bash run.sh test")
        FileIO.FileSystem.CopyDirectory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/machine"), Folder, True)
        IO.File.Delete(IO.Path.Combine(Folder, "pending-name"))
        IO.File.WriteAllText("/proc/sys/kernel/hostname", name)
    End Sub

    Function Read(file As String) As String
        Return IO.File.ReadAllText(IO.Path.Combine(Folder, file)).Trim()
    End Function

    Sub Write(file As String, text As String)
        IO.File.WriteAllText(IO.Path.Combine(Folder, file), text)
    End Sub

    ''' <summary>Opens MainForm with the user name and password filled in.</summary>
    Function SignIn(user As String, password As String) As MainForm
        Dim form = OpenMainForm()
        Find(Of TextBox)(form, "txtUsername").Text = user
        Find(Of TextBox)(form, "txtPassword").Text = password
        Return form
    End Function
End Module
