Partial Public Class Form1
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

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItemConnect As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDisconnect As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItemConnect = New System.Windows.Forms.MenuItem
        Me.MenuItemDisconnect = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemConnect, Me.MenuItemDisconnect})
        '
        'MenuItemConnect
        '
        Me.MenuItemConnect.Index = 0
        Me.MenuItemConnect.Text = "Connect"
        '
        'MenuItemDisconnect
        '
        Me.MenuItemDisconnect.Enabled = False
        Me.MenuItemDisconnect.Index = 1
        Me.MenuItemDisconnect.Text = "Disconnect"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "IRCPaint"
        Me.ResumeLayout(False)

    End Sub

End Class
