Partial Public Class formChannel
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtSend As Microsoft.Ink.InkEdit
    Friend WithEvents InkPicture1 As Microsoft.Ink.InkPicture
    Friend WithEvents listNicks As System.Windows.Forms.ListBox
    Friend WithEvents txtChat As System.Windows.Forms.RichTextBox
    Friend WithEvents butSendText As System.Windows.Forms.Button
    Friend WithEvents butSendInk As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents butErase As System.Windows.Forms.Button
    Friend WithEvents butDraw As System.Windows.Forms.Button
    Friend WithEvents butColorChooser As System.Windows.Forms.Button
    Friend WithEvents CmdScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TrackBarInkWidth As System.Windows.Forms.TrackBar
    Friend WithEvents butBlack As System.Windows.Forms.Button
    Friend WithEvents butWhite As System.Windows.Forms.Button
    Friend WithEvents butViolet As System.Windows.Forms.Button
    Friend WithEvents butBlue As System.Windows.Forms.Button
    Friend WithEvents butGreen As System.Windows.Forms.Button
    Friend WithEvents butYellow As System.Windows.Forms.Button
    Friend WithEvents butOrange As System.Windows.Forms.Button
    Friend WithEvents butRed As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(formChannel))
        Me.txtSend = New Microsoft.Ink.InkEdit
        Me.InkPicture1 = New Microsoft.Ink.InkPicture
        Me.listNicks = New System.Windows.Forms.ListBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.txtChat = New System.Windows.Forms.RichTextBox
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.butSendText = New System.Windows.Forms.Button
        Me.butSendInk = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.butErase = New System.Windows.Forms.Button
        Me.butDraw = New System.Windows.Forms.Button
        Me.butColorChooser = New System.Windows.Forms.Button
        Me.CmdScrollBar = New System.Windows.Forms.VScrollBar
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.butBlack = New System.Windows.Forms.Button
        Me.butWhite = New System.Windows.Forms.Button
        Me.butViolet = New System.Windows.Forms.Button
        Me.butBlue = New System.Windows.Forms.Button
        Me.butGreen = New System.Windows.Forms.Button
        Me.butYellow = New System.Windows.Forms.Button
        Me.butOrange = New System.Windows.Forms.Button
        Me.butRed = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TrackBarInkWidth = New System.Windows.Forms.TrackBar
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.ContextMenu3 = New System.Windows.Forms.ContextMenu
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.TrackBarInkWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSend
        '
        Me.txtSend.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSend.Location = New System.Drawing.Point(24, 8)
        Me.txtSend.Multiline = False
        Me.txtSend.Name = "txtSend"
        Me.txtSend.Size = New System.Drawing.Size(384, 48)
        Me.txtSend.TabIndex = 0
        Me.txtSend.Text = ""
        '
        'InkPicture1
        '
        Me.InkPicture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InkPicture1.Location = New System.Drawing.Point(8, 8)
        Me.InkPicture1.MarginX = Integer.MinValue
        Me.InkPicture1.MarginY = Integer.MinValue
        Me.InkPicture1.Name = "InkPicture1"
        Me.InkPicture1.Size = New System.Drawing.Size(400, 168)
        Me.InkPicture1.TabIndex = 1
        '
        'listNicks
        '
        Me.listNicks.ContextMenu = Me.ContextMenu1
        Me.listNicks.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listNicks.Location = New System.Drawing.Point(0, 0)
        Me.listNicks.Name = "listNicks"
        Me.listNicks.Size = New System.Drawing.Size(112, 199)
        Me.listNicks.TabIndex = 2
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Whois"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Kick"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "Give Ops"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "Remove Ops"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "Give Voice"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "Remove Voice"
        '
        'txtChat
        '
        Me.txtChat.ContextMenu = Me.ContextMenu2
        Me.txtChat.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChat.Location = New System.Drawing.Point(112, 0)
        Me.txtChat.Name = "txtChat"
        Me.txtChat.ReadOnly = True
        Me.txtChat.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.txtChat.Size = New System.Drawing.Size(360, 199)
        Me.txtChat.TabIndex = 3
        Me.txtChat.Text = ""
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7, Me.MenuItem8, Me.MenuItem9})
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 0
        Me.MenuItem7.Text = "Channel Modes"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "Channel Bans"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "Set Topic"
        '
        'butSendText
        '
        Me.butSendText.Location = New System.Drawing.Point(424, 8)
        Me.butSendText.Name = "butSendText"
        Me.butSendText.Size = New System.Drawing.Size(64, 48)
        Me.butSendText.TabIndex = 6
        Me.butSendText.Text = "Send Text"
        '
        'butSendInk
        '
        Me.butSendInk.Location = New System.Drawing.Point(416, 8)
        Me.butSendInk.Name = "butSendInk"
        Me.butSendInk.Size = New System.Drawing.Size(64, 24)
        Me.butSendInk.TabIndex = 7
        Me.butSendInk.Text = "Send Ink"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10})
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 0
        Me.MenuItem10.Text = "Join Channel"
        '
        'butErase
        '
        Me.butErase.Image = CType(resources.GetObject("butErase.Image"), System.Drawing.Image)
        Me.butErase.Location = New System.Drawing.Point(448, 112)
        Me.butErase.Name = "butErase"
        Me.butErase.Size = New System.Drawing.Size(24, 24)
        Me.butErase.TabIndex = 20
        '
        'butDraw
        '
        Me.butDraw.BackColor = System.Drawing.SystemColors.Control
        Me.butDraw.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.butDraw.Image = CType(resources.GetObject("butDraw.Image"), System.Drawing.Image)
        Me.butDraw.Location = New System.Drawing.Point(416, 112)
        Me.butDraw.Name = "butDraw"
        Me.butDraw.Size = New System.Drawing.Size(24, 24)
        Me.butDraw.TabIndex = 19
        '
        'butColorChooser
        '
        Me.butColorChooser.BackColor = System.Drawing.SystemColors.ControlText
        Me.butColorChooser.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butColorChooser.ForeColor = System.Drawing.Color.Silver
        Me.butColorChooser.Location = New System.Drawing.Point(480, 112)
        Me.butColorChooser.Name = "butColorChooser"
        Me.butColorChooser.Size = New System.Drawing.Size(24, 24)
        Me.butColorChooser.TabIndex = 22
        Me.butColorChooser.Text = "..."
        '
        'CmdScrollBar
        '
        Me.CmdScrollBar.LargeChange = 1
        Me.CmdScrollBar.Location = New System.Drawing.Point(408, 8)
        Me.CmdScrollBar.Maximum = 1
        Me.CmdScrollBar.Name = "CmdScrollBar"
        Me.CmdScrollBar.Size = New System.Drawing.Size(16, 48)
        Me.CmdScrollBar.TabIndex = 23
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 208)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(544, 208)
        Me.TabControl1.TabIndex = 24
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.butDraw)
        Me.TabPage1.Controls.Add(Me.butErase)
        Me.TabPage1.Controls.Add(Me.butColorChooser)
        Me.TabPage1.Controls.Add(Me.butBlack)
        Me.TabPage1.Controls.Add(Me.butWhite)
        Me.TabPage1.Controls.Add(Me.butViolet)
        Me.TabPage1.Controls.Add(Me.butBlue)
        Me.TabPage1.Controls.Add(Me.butGreen)
        Me.TabPage1.Controls.Add(Me.butYellow)
        Me.TabPage1.Controls.Add(Me.butOrange)
        Me.TabPage1.Controls.Add(Me.butRed)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.Button5)
        Me.TabPage1.Controls.Add(Me.Button6)
        Me.TabPage1.Controls.Add(Me.Button7)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.TrackBarInkWidth)
        Me.TabPage1.Controls.Add(Me.butSendInk)
        Me.TabPage1.Controls.Add(Me.InkPicture1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(536, 182)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Ink"
        '
        'butBlack
        '
        Me.butBlack.BackColor = System.Drawing.Color.Black
        Me.butBlack.Location = New System.Drawing.Point(488, 160)
        Me.butBlack.Name = "butBlack"
        Me.butBlack.Size = New System.Drawing.Size(24, 16)
        Me.butBlack.TabIndex = 50
        '
        'butWhite
        '
        Me.butWhite.BackColor = System.Drawing.Color.White
        Me.butWhite.Location = New System.Drawing.Point(464, 160)
        Me.butWhite.Name = "butWhite"
        Me.butWhite.Size = New System.Drawing.Size(24, 16)
        Me.butWhite.TabIndex = 49
        '
        'butViolet
        '
        Me.butViolet.BackColor = System.Drawing.Color.Violet
        Me.butViolet.Location = New System.Drawing.Point(440, 160)
        Me.butViolet.Name = "butViolet"
        Me.butViolet.Size = New System.Drawing.Size(24, 16)
        Me.butViolet.TabIndex = 48
        '
        'butBlue
        '
        Me.butBlue.BackColor = System.Drawing.Color.Blue
        Me.butBlue.Location = New System.Drawing.Point(416, 160)
        Me.butBlue.Name = "butBlue"
        Me.butBlue.Size = New System.Drawing.Size(24, 16)
        Me.butBlue.TabIndex = 46
        '
        'butGreen
        '
        Me.butGreen.BackColor = System.Drawing.Color.Green
        Me.butGreen.Location = New System.Drawing.Point(488, 144)
        Me.butGreen.Name = "butGreen"
        Me.butGreen.Size = New System.Drawing.Size(24, 16)
        Me.butGreen.TabIndex = 43
        '
        'butYellow
        '
        Me.butYellow.BackColor = System.Drawing.Color.Yellow
        Me.butYellow.Location = New System.Drawing.Point(464, 144)
        Me.butYellow.Name = "butYellow"
        Me.butYellow.Size = New System.Drawing.Size(24, 16)
        Me.butYellow.TabIndex = 42
        '
        'butOrange
        '
        Me.butOrange.BackColor = System.Drawing.Color.Orange
        Me.butOrange.Location = New System.Drawing.Point(440, 144)
        Me.butOrange.Name = "butOrange"
        Me.butOrange.Size = New System.Drawing.Size(24, 16)
        Me.butOrange.TabIndex = 40
        '
        'butRed
        '
        Me.butRed.BackColor = System.Drawing.Color.Red
        Me.butRed.Location = New System.Drawing.Point(416, 144)
        Me.butRed.Name = "butRed"
        Me.butRed.Size = New System.Drawing.Size(24, 16)
        Me.butRed.TabIndex = 38
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Red
        Me.Button2.Location = New System.Drawing.Point(424, 144)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 16)
        Me.Button2.TabIndex = 37
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Blue
        Me.Button3.Location = New System.Drawing.Point(424, 160)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(24, 16)
        Me.Button3.TabIndex = 44
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Blue
        Me.Button4.Location = New System.Drawing.Point(424, 160)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(24, 16)
        Me.Button4.TabIndex = 45
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Orange
        Me.Button5.Location = New System.Drawing.Point(440, 144)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(24, 16)
        Me.Button5.TabIndex = 41
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Violet
        Me.Button6.Location = New System.Drawing.Point(440, 160)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(24, 16)
        Me.Button6.TabIndex = 47
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Red
        Me.Button7.Location = New System.Drawing.Point(424, 144)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(24, 16)
        Me.Button7.TabIndex = 39
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(416, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 24)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Draw/Erase/Color"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(416, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Pen Width"
        '
        'TrackBarInkWidth
        '
        Me.TrackBarInkWidth.LargeChange = 15
        Me.TrackBarInkWidth.Location = New System.Drawing.Point(416, 56)
        Me.TrackBarInkWidth.Maximum = 200
        Me.TrackBarInkWidth.Minimum = 1
        Me.TrackBarInkWidth.Name = "TrackBarInkWidth"
        Me.TrackBarInkWidth.Size = New System.Drawing.Size(88, 45)
        Me.TrackBarInkWidth.TabIndex = 29
        Me.TrackBarInkWidth.TickFrequency = 40
        Me.TrackBarInkWidth.Value = 50
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.txtSend)
        Me.TabPage2.Controls.Add(Me.CmdScrollBar)
        Me.TabPage2.Controls.Add(Me.butSendText)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(536, 182)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Text"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(16, 48)
        Me.Button1.TabIndex = 32
        Me.Button1.Text = "/"
        '
        'ContextMenu3
        '
        Me.ContextMenu3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.MenuItem15, Me.MenuItem16, Me.MenuItem17, Me.MenuItem18, Me.MenuItem19, Me.MenuItem20, Me.MenuItem21, Me.MenuItem22, Me.MenuItem23, Me.MenuItem24, Me.MenuItem25})
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.Text = "/"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "/clear"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 2
        Me.MenuItem13.Text = "/describe"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 3
        Me.MenuItem14.Text = "/do"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 4
        Me.MenuItem15.Text = "/help"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 5
        Me.MenuItem16.Text = "/join"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 6
        Me.MenuItem17.Text = "/list"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 7
        Me.MenuItem18.Text = "/mode"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 8
        Me.MenuItem19.Text = "/msg"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 9
        Me.MenuItem20.Text = "/motd"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 10
        Me.MenuItem21.Text = "/nick"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 11
        Me.MenuItem22.Text = "/part"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 12
        Me.MenuItem23.Text = "/ping"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 13
        Me.MenuItem24.Text = "/topic"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 14
        Me.MenuItem25.Text = "/whois"
        '
        'formChannel
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 433)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtChat)
        Me.Controls.Add(Me.listNicks)
        Me.Menu = Me.MainMenu1
        Me.Name = "formChannel"
        Me.Text = "formChannel"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.TrackBarInkWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
