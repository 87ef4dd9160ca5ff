Option Strict On
Option Explicit On

Imports System

Namespace Properties
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Resources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AutoDomainJoinTool.Properties.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property ActionFailed() As String
            Get
                Return ResourceManager.GetString("ActionFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActionSuccess() As String
            Get
                Return ResourceManager.GetString("ActionSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminRequiredMessage() As String
            Get
                Return ResourceManager.GetString("AdminRequiredMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlreadyJoinedMessage() As String
            Get
                Return ResourceManager.GetString("AlreadyJoinedMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlreadyJoinedOtherMessage() As String
            Get
                Return ResourceManager.GetString("AlreadyJoinedOtherMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BothButton() As String
            Get
                Return ResourceManager.GetString("BothButton", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BothSuccessMessage() As String
            Get
                Return ResourceManager.GetString("BothSuccessMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ComputerNameLabel() As String
            Get
                Return ResourceManager.GetString("ComputerNameLabel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CredentiaVerificationFailed() As String
            Get
                Return ResourceManager.GetString("CredentiaVerificationFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CredentiaVerificationSucceeded() As String
            Get
                Return ResourceManager.GetString("CredentiaVerificationSucceeded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CurrentDomain() As String
            Get
                Return ResourceManager.GetString("CurrentDomain", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CurrentName() As String
            Get
                Return ResourceManager.GetString("CurrentName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DomainJoinedMessage() As String
            Get
                Return ResourceManager.GetString("DomainJoinedMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DomainJoinTitle() As String
            Get
                Return ResourceManager.GetString("DomainJoinTitle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DomainLabel() As String
            Get
                Return ResourceManager.GetString("DomainLabel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Failed() As String
            Get
                Return ResourceManager.GetString("Failed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property groupFailed() As String
            Get
                Return ResourceManager.GetString("groupFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JoinButton() As String
            Get
                Return ResourceManager.GetString("JoinButton", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JoinErrorCode() As String
            Get
                Return ResourceManager.GetString("JoinErrorCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JoinErrorMsg() As String
            Get
                Return ResourceManager.GetString("JoinErrorMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property joinGroupSucess() As String
            Get
                Return ResourceManager.GetString("joinGroupSucess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JoinStart() As String
            Get
                Return ResourceManager.GetString("JoinStart", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JoinSuccess() As String
            Get
                Return ResourceManager.GetString("JoinSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property languageBtn() As String
            Get
                Return ResourceManager.GetString("languageBtn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblEmail() As String
            Get
                Return ResourceManager.GetString("lblEmail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblHotline() As String
            Get
                Return ResourceManager.GetString("lblHotline", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblServiceTitle() As String
            Get
                Return ResourceManager.GetString("lblServiceTitle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property logLabel() As String
            Get
                Return ResourceManager.GetString("logLabel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NameRequiredMessage() As String
            Get
                Return ResourceManager.GetString("NameRequiredMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoticeJoinSuccess() As String
            Get
                Return ResourceManager.GetString("NoticeJoinSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OperationFailedMessage() As String
            Get
                Return ResourceManager.GetString("OperationFailedMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property order() As String
            Get
                Return ResourceManager.GetString("order", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PasswordLabel() As String
            Get
                Return ResourceManager.GetString("PasswordLabel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenameButton() As String
            Get
                Return ResourceManager.GetString("RenameButton", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenameFailedMessage() As String
            Get
                Return ResourceManager.GetString("RenameFailedMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenameSuccessMessage() As String
            Get
                Return ResourceManager.GetString("RenameSuccessMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequiredFieldsMessage() As String
            Get
                Return ResourceManager.GetString("RequiredFieldsMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Success() As String
            Get
                Return ResourceManager.GetString("Success", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SuccessMessage() As String
            Get
                Return ResourceManager.GetString("SuccessMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SystemInfoError() As String
            Get
                Return ResourceManager.GetString("SystemInfoError", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TestButton() As String
            Get
                Return ResourceManager.GetString("TestButton", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UsernameLabel() As String
            Get
                Return ResourceManager.GetString("UsernameLabel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VerifyingCredentials() As String
            Get
                Return ResourceManager.GetString("VerifyingCredentials", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Warning() As String
            Get
                Return ResourceManager.GetString("Warning", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WarnRename() As String
            Get
                Return ResourceManager.GetString("WarnRename", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
