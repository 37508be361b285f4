Partial Public Class formNickCollide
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNickName As Microsoft.Ink.InkEdit
    Friend WithEvents butOkay As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNickName = New Microsoft.Ink.InkEdit
        Me.butOkay = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "That nickname is already in use. Please choose another one:"
        '
        'txtNickName
        '
        Me.txtNickName.Location = New System.Drawing.Point(16, 56)
        Me.txtNickName.Multiline = False
        Me.txtNickName.Name = "txtNickName"
        Me.txtNickName.Size = New System.Drawing.Size(208, 40)
        Me.txtNickName.TabIndex = 1
        Me.txtNickName.Text = ""
        '
        'butOkay
        '
        Me.butOkay.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOkay.Location = New System.Drawing.Point(240, 64)
        Me.butOkay.Name = "butOkay"
        Me.butOkay.Size = New System.Drawing.Size(56, 24)
        Me.butOkay.TabIndex = 2
        Me.butOkay.Text = "Okay"
        '
        'formNickCollide
        '
        Me.AcceptButton = Me.butOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(320, 112)
        Me.Controls.Add(Me.butOkay)
        Me.Controls.Add(Me.txtNickName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "formNickCollide"
        Me.Text = "Nickname In Use"
        Me.ResumeLayout(False)

    End Sub

End Class
