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

    ''' <summary>
    ''' Clicks the button and gives each message box it raises the next answer (OK when none is
    ''' left). Returns the texts of the boxes, in order.
    ''' </summary>
    Function Click(form As Form, buttonName As String, ParamArray answers() As DialogResult) As List(Of String)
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
                    End If
                Next
            End Sub
        timer.Start()
        Find(Of Button)(form, buttonName).PerformClick()
        timer.Stop()
        Return texts
    End Function
End Module
