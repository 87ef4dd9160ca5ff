' Holds the shared UI culture and a ResourceManager over the application's resources. Init narrows
' the culture to zh-CN or en-US, ChangeCultureInfo toggles between them, GetString reads strings
' in that culture, and SetLanguage applies the culture to the calling thread, which must be
' repeated after each toggle.
Imports System.Globalization
Imports System.Resources
Imports System.Threading

Public Module LanguageHelper

    Public resourceManager As ResourceManager = New ResourceManager("AutoDomainJoinTool.Properties.Resources", GetType(Program).Assembly)
    Public currentCulture As CultureInfo = CultureInfo.CurrentUICulture


    Sub Init()
        If CultureInfo.CurrentUICulture.Name <> "zh-CN" Then
            LanguageHelper.currentCulture = New Globalization.CultureInfo("en-US")
        End If
    End Sub


    ''' <summary>
    ''' Any culture other than zh-CN switches to zh-CN.
    ''' </summary>
    Sub ChangeCultureInfo()
        If currentCulture.Name = "zh-CN" Then
            currentCulture = New Globalization.CultureInfo("en-US")
        Else
            currentCulture = New Globalization.CultureInfo("zh-CN")
        End If
    End Sub

    ''' <summary>
    ''' Falls back to the invariant resources when the culture lookup returns Nothing or throws.
    ''' </summary>
    Function GetString(name As String) As String

        Try
            Dim ret As String = resourceManager.GetString(name, currentCulture)
            If ret Is Nothing Then
                Return resourceManager.GetString(name, CultureInfo.InvariantCulture)
            Else
                Return ret
            End If

        Catch
            Return resourceManager.GetString(name, CultureInfo.InvariantCulture)
        End Try

    End Function

    Sub SetLanguage()
        Thread.CurrentThread.CurrentUICulture = currentCulture
    End Sub


End Module
