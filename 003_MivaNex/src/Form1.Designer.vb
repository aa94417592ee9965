Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblBalance2 As System.Windows.Forms.Label
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents cmdGetBalance2 As System.Windows.Forms.Button
    Friend WithEvents txtPasswd As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdGetBalance As System.Windows.Forms.Button
    Friend WithEvents txtEncryptedPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblBalance As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdLogin As System.Windows.Forms.Button
    Friend WithEvents txtUserID2 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.txtPasswd = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdGetBalance = New System.Windows.Forms.Button
        Me.lblBalance = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdLogin = New System.Windows.Forms.Button
        Me.lblBalance2 = New System.Windows.Forms.Label
        Me.cmdGetBalance2 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtUserID2 = New System.Windows.Forms.TextBox
        Me.txtPassword2 = New System.Windows.Forms.TextBox
        Me.txtEncryptedPassword = New System.Windows.Forms.TextBox
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(80, 24)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.TabIndex = 0
        Me.txtUserID.Text = ""
        '
        'txtPasswd
        '
        Me.txtPasswd.Location = New System.Drawing.Point(80, 48)
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswd.TabIndex = 1
        Me.txtPasswd.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "UserID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Password"
        '
        'cmdGetBalance
        '
        Me.cmdGetBalance.Location = New System.Drawing.Point(16, 80)
        Me.cmdGetBalance.Name = "cmdGetBalance"
        Me.cmdGetBalance.Size = New System.Drawing.Size(168, 23)
        Me.cmdGetBalance.TabIndex = 4
        Me.cmdGetBalance.Text = "Get Balance"
        '
        'lblBalance
        '
        Me.lblBalance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBalance.Location = New System.Drawing.Point(16, 112)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(168, 104)
        Me.lblBalance.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.lblBalance, Me.cmdGetBalance, Me.Label2, Me.txtUserID, Me.txtPasswd})
        Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 232)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Basic Authentication"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdLogin, Me.lblBalance2, Me.cmdGetBalance2, Me.Label5, Me.Label3, Me.Label4, Me.txtUserID2, Me.txtPassword2, Me.txtEncryptedPassword})
        Me.GroupBox2.Location = New System.Drawing.Point(224, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(472, 232)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Custom (Encryption)"
        '
        'cmdLogin
        '
        Me.cmdLogin.Location = New System.Drawing.Point(16, 80)
        Me.cmdLogin.Name = "cmdLogin"
        Me.cmdLogin.Size = New System.Drawing.Size(168, 23)
        Me.cmdLogin.TabIndex = 16
        Me.cmdLogin.Text = "Login"
        '
        'lblBalance2
        '
        Me.lblBalance2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBalance2.Location = New System.Drawing.Point(16, 144)
        Me.lblBalance2.Name = "lblBalance2"
        Me.lblBalance2.Size = New System.Drawing.Size(440, 72)
        Me.lblBalance2.TabIndex = 13
        '
        'cmdGetBalance2
        '
        Me.cmdGetBalance2.Location = New System.Drawing.Point(16, 112)
        Me.cmdGetBalance2.Name = "cmdGetBalance2"
        Me.cmdGetBalance2.Size = New System.Drawing.Size(164, 23)
        Me.cmdGetBalance2.TabIndex = 11
        Me.cmdGetBalance2.Text = "Get Balance"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(264, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(142, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Password (after encryption)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(38, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "UserID"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Password"
        '
        'txtUserID2
        '
        Me.txtUserID2.Location = New System.Drawing.Point(86, 32)
        Me.txtUserID2.Name = "txtUserID2"
        Me.txtUserID2.TabIndex = 4
        Me.txtUserID2.Text = "jdoe"
        '
        'txtPassword2
        '
        Me.txtPassword2.Location = New System.Drawing.Point(86, 56)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword2.TabIndex = 5
        Me.txtPassword2.Text = "secret"
        '
        'txtEncryptedPassword
        '
        Me.txtEncryptedPassword.Location = New System.Drawing.Point(192, 32)
        Me.txtEncryptedPassword.Multiline = True
        Me.txtEncryptedPassword.Name = "txtEncryptedPassword"
        Me.txtEncryptedPassword.Size = New System.Drawing.Size(264, 104)
        Me.txtEncryptedPassword.TabIndex = 9
        Me.txtEncryptedPassword.Text = ""
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 255)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(712, 22)
        Me.StatusBar1.TabIndex = 10
        Me.StatusBar1.Text = "StatusBar1"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 277)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.StatusBar1, Me.GroupBox2, Me.GroupBox1})
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
