Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private btnRenameAndJoin As Button
    Private txtLog As TextBox
    Private btnTest As Button
    Private panelForm As Panel
    Private panelFooter As Panel
    Private lblHotline As Label
    Private lblEmail As Label
    Private lblServiceTitle As Label
    Private renameBtn As Button
    Private skinEngine1 As Sunisoft.IrisSkin.SkinEngine
    Private lblUsername As Label
    Private txtUsername As TextBox
    Private lblPassword As Label
    Private txtPassword As TextBox
    Private lblComputerName As Label
    Private txtComputerName As TextBox
    Private languageBtn As Button
    Private logGroupBox As GroupBox
    Private groupBox1 As GroupBox
    Private groupBox3 As GroupBox
    Private txtDomain As TextBox
    Private domainlabel As Label

    Private components As System.ComponentModel.IContainer = Nothing

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.panelForm = New System.Windows.Forms.Panel()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtComputerName = New System.Windows.Forms.TextBox()
        Me.lblComputerName = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.txtDomain = New System.Windows.Forms.TextBox()
        Me.domainlabel = New System.Windows.Forms.Label()
        Me.logGroupBox = New System.Windows.Forms.GroupBox()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.languageBtn = New System.Windows.Forms.Button()
        Me.btnRenameAndJoin = New System.Windows.Forms.Button()
        Me.renameBtn = New System.Windows.Forms.Button()
        Me.panelFooter = New System.Windows.Forms.Panel()
        Me.lblServiceTitle = New System.Windows.Forms.Label()
        Me.lblHotline = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.skinEngine1 = New Sunisoft.IrisSkin.SkinEngine()
        Me.panelForm.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.logGroupBox.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.panelFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLog
        '
        resources.ApplyResources(Me.txtLog, "txtLog")
        Me.txtLog.BackColor = System.Drawing.Color.White
        Me.txtLog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLog.ForeColor = System.Drawing.Color.DimGray
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        '
        'btnTest
        '
        Me.btnTest.BackColor = System.Drawing.Color.LightGray
        Me.btnTest.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.btnTest, "btnTest")
        Me.btnTest.Name = "btnTest"
        Me.btnTest.UseVisualStyleBackColor = False
        AddHandler Me.btnTest.Click, New System.EventHandler(AddressOf Me.btnTest_Click)
        '
        'panelForm
        '
        Me.panelForm.BackColor = System.Drawing.Color.White
        Me.panelForm.Controls.Add(Me.groupBox3)
        Me.panelForm.Controls.Add(Me.logGroupBox)
        Me.panelForm.Controls.Add(Me.groupBox1)
        resources.ApplyResources(Me.panelForm, "panelForm")
        Me.panelForm.Name = "panelForm"
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.txtComputerName)
        Me.groupBox3.Controls.Add(Me.lblComputerName)
        Me.groupBox3.Controls.Add(Me.txtPassword)
        Me.groupBox3.Controls.Add(Me.lblPassword)
        Me.groupBox3.Controls.Add(Me.txtUsername)
        Me.groupBox3.Controls.Add(Me.lblUsername)
        Me.groupBox3.Controls.Add(Me.txtDomain)
        Me.groupBox3.Controls.Add(Me.domainlabel)
        resources.ApplyResources(Me.groupBox3, "groupBox3")
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.TabStop = False
        '
        'txtComputerName
        '
        Me.txtComputerName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtComputerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtComputerName, "txtComputerName")
        Me.txtComputerName.Name = "txtComputerName"
        Me.txtComputerName.ReadOnly = True
        '
        'lblComputerName
        '
        resources.ApplyResources(Me.lblComputerName, "lblComputerName")
        Me.lblComputerName.Name = "lblComputerName"
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.Name = "lblPassword"
        '
        'txtUsername
        '
        Me.txtUsername.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtUsername.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtUsername, "txtUsername")
        Me.txtUsername.Name = "txtUsername"
        AddHandler Me.txtUsername.TextChanged, New System.EventHandler(AddressOf Me.txtUsername_TextChanged)
        '
        'lblUsername
        '
        resources.ApplyResources(Me.lblUsername, "lblUsername")
        Me.lblUsername.Name = "lblUsername"
        '
        'txtDomain
        '
        Me.txtDomain.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDomain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtDomain, "txtDomain")
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.ReadOnly = True
        '
        'domainlabel
        '
        resources.ApplyResources(Me.domainlabel, "domainlabel")
        Me.domainlabel.Name = "domainlabel"
        '
        'logGroupBox
        '
        Me.logGroupBox.Controls.Add(Me.txtLog)
        resources.ApplyResources(Me.logGroupBox, "logGroupBox")
        Me.logGroupBox.Name = "logGroupBox"
        Me.logGroupBox.TabStop = False
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.languageBtn)
        Me.groupBox1.Controls.Add(Me.btnRenameAndJoin)
        Me.groupBox1.Controls.Add(Me.renameBtn)
        Me.groupBox1.Controls.Add(Me.btnTest)
        resources.ApplyResources(Me.groupBox1, "groupBox1")
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.TabStop = False
        '
        'languageBtn
        '
        Me.languageBtn.BackColor = System.Drawing.Color.LightGray
        Me.languageBtn.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.languageBtn, "languageBtn")
        Me.languageBtn.Name = "languageBtn"
        Me.languageBtn.UseVisualStyleBackColor = False
        AddHandler Me.languageBtn.Click, New System.EventHandler(AddressOf Me.languageBtn_Click)
        '
        'btnRenameAndJoin
        '
        Me.btnRenameAndJoin.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnRenameAndJoin.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.btnRenameAndJoin, "btnRenameAndJoin")
        Me.btnRenameAndJoin.ForeColor = System.Drawing.Color.White
        Me.btnRenameAndJoin.Name = "btnRenameAndJoin"
        Me.btnRenameAndJoin.UseVisualStyleBackColor = False
        AddHandler Me.btnRenameAndJoin.Click, New System.EventHandler(AddressOf Me.btnRenameAndJoin_Click)
        '
        'renameBtn
        '
        Me.renameBtn.BackColor = System.Drawing.Color.DodgerBlue
        Me.renameBtn.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.renameBtn, "renameBtn")
        Me.renameBtn.ForeColor = System.Drawing.Color.White
        Me.renameBtn.Name = "renameBtn"
        Me.renameBtn.UseVisualStyleBackColor = False
        AddHandler Me.renameBtn.Click, New System.EventHandler(AddressOf Me.renameBtn_Click)
        '
        'panelFooter
        '
        Me.panelFooter.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.panelFooter.Controls.Add(Me.lblServiceTitle)
        Me.panelFooter.Controls.Add(Me.lblHotline)
        Me.panelFooter.Controls.Add(Me.lblEmail)
        resources.ApplyResources(Me.panelFooter, "panelFooter")
        Me.panelFooter.Name = "panelFooter"
        '
        'lblServiceTitle
        '
        resources.ApplyResources(Me.lblServiceTitle, "lblServiceTitle")
        Me.lblServiceTitle.Name = "lblServiceTitle"
        '
        'lblHotline
        '
        resources.ApplyResources(Me.lblHotline, "lblHotline")
        Me.lblHotline.Name = "lblHotline"
        '
        'lblEmail
        '
        resources.ApplyResources(Me.lblEmail, "lblEmail")
        Me.lblEmail.Name = "lblEmail"
        '
        'skinEngine1
        '
        Me.skinEngine1.__DrawButtonFocusRectangle = True
        Me.skinEngine1.DisabledButtonTextColor = System.Drawing.Color.Gray
        Me.skinEngine1.DisabledMenuFontColor = System.Drawing.SystemColors.GrayText
        Me.skinEngine1.InactiveCaptionColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.skinEngine1.SerialNumber = ""
        Me.skinEngine1.SkinFile = Nothing
        '
        'MainForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.panelFooter)
        Me.Controls.Add(Me.panelForm)
        Me.HelpButton = True
        Me.Name = "MainForm"
        AddHandler Me.HelpButtonClicked, New System.ComponentModel.CancelEventHandler(AddressOf Me.MainForm_HelpButtonClicked)
        AddHandler Me.Load, New System.EventHandler(AddressOf Me.MainForm_Load)
        Me.panelForm.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.logGroupBox.ResumeLayout(False)
        Me.logGroupBox.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.panelFooter.ResumeLayout(False)
        Me.panelFooter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
