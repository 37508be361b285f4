Partial Public Class formSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents butOkay As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butSave As System.Windows.Forms.Button
    Friend WithEvents txtNickname As Microsoft.Ink.InkEdit
    Friend WithEvents txtUsername As Microsoft.Ink.InkEdit
    Friend WithEvents txtPersonal As Microsoft.Ink.InkEdit
    Friend WithEvents txtServer As Microsoft.Ink.InkEdit
    Friend WithEvents txtPort As Microsoft.Ink.InkEdit
    Friend WithEvents CheckBoxIdent As System.Windows.Forms.CheckBox
    Friend WithEvents ButClearAll As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.butOkay = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butSave = New System.Windows.Forms.Button()
        Me.txtNickname = New Microsoft.Ink.InkEdit()
        Me.txtUsername = New Microsoft.Ink.InkEdit()
        Me.txtPersonal = New Microsoft.Ink.InkEdit()
        Me.txtServer = New Microsoft.Ink.InkEdit()
        Me.txtPort = New Microsoft.Ink.InkEdit()
        Me.CheckBoxIdent = New System.Windows.Forms.CheckBox()
        Me.ButClearAll = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nickname"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 40)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Username"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 40)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Personal Info"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(272, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 32)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Server"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(272, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 32)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Port"
        '
        'butOkay
        '
        Me.butOkay.Location = New System.Drawing.Point(312, 192)
        Me.butOkay.Name = "butOkay"
        Me.butOkay.Size = New System.Drawing.Size(56, 24)
        Me.butOkay.TabIndex = 10
        Me.butOkay.Text = "Okay"
        '
        'butCancel
        '
        Me.butCancel.Location = New System.Drawing.Point(376, 192)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(56, 24)
        Me.butCancel.TabIndex = 11
        Me.butCancel.Text = "Cancel"
        '
        'butSave
        '
        Me.butSave.Location = New System.Drawing.Point(440, 192)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(56, 24)
        Me.butSave.TabIndex = 12
        Me.butSave.Text = "Save"
        '
        'txtNickname
        '
        Me.txtNickname.Location = New System.Drawing.Point(96, 16)
        Me.txtNickname.Multiline = False
        Me.txtNickname.Name = "txtNickname"
        Me.txtNickname.Size = New System.Drawing.Size(152, 40)
        Me.txtNickname.TabIndex = 13
        Me.txtNickname.Text = "Sketcher"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(96, 72)
        Me.txtUsername.Multiline = False
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(152, 40)
        Me.txtUsername.TabIndex = 14
        Me.txtUsername.Text = "Sketcher"
        '
        'txtPersonal
        '
        Me.txtPersonal.Location = New System.Drawing.Point(96, 128)
        Me.txtPersonal.Multiline = False
        Me.txtPersonal.Name = "txtPersonal"
        Me.txtPersonal.Size = New System.Drawing.Size(152, 40)
        Me.txtPersonal.TabIndex = 15
        Me.txtPersonal.Text = ""
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(336, 8)
        Me.txtServer.Multiline = False
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(152, 40)
        Me.txtServer.TabIndex = 16
        Me.txtServer.Text = "chat.example"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(344, 72)
        Me.txtPort.Multiline = False
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(152, 40)
        Me.txtPort.TabIndex = 17
        Me.txtPort.Text = "6667"
        '
        'CheckBoxIdent
        '
        Me.CheckBoxIdent.Location = New System.Drawing.Point(280, 136)
        Me.CheckBoxIdent.Name = "CheckBoxIdent"
        Me.CheckBoxIdent.Size = New System.Drawing.Size(208, 40)
        Me.CheckBoxIdent.TabIndex = 18
        Me.CheckBoxIdent.Text = "Enable Identd Server"
        '
        'ButClearAll
        '
        Me.ButClearAll.Location = New System.Drawing.Point(16, 192)
        Me.ButClearAll.Name = "ButClearAll"
        Me.ButClearAll.Size = New System.Drawing.Size(56, 24)
        Me.ButClearAll.TabIndex = 19
        Me.ButClearAll.Text = "Clear All"
        '
        'formSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(514, 231)
        Me.Controls.Add(Me.ButClearAll)
        Me.Controls.Add(Me.CheckBoxIdent)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.txtPersonal)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.txtNickname)
        Me.Controls.Add(Me.butSave)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOkay)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "formSettings"
        Me.Text = "Connection Settings"
        Me.ResumeLayout(False)

    End Sub

End Class
