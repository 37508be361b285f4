Partial Class formPrivMsg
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
    Friend WithEvents TextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents CmdScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents butSend As System.Windows.Forms.Button
    Friend WithEvents txtSend As Microsoft.Ink.InkEdit
    Friend WithEvents butColorChooser As System.Windows.Forms.Button
    Friend WithEvents butErase As System.Windows.Forms.Button
    Friend WithEvents butDraw As System.Windows.Forms.Button
    Friend WithEvents butSendInk As System.Windows.Forms.Button
    Friend WithEvents InkPicture1 As Microsoft.Ink.InkPicture
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents TrackBarInkWidth As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents butRed As System.Windows.Forms.Button
    Friend WithEvents butOrange As System.Windows.Forms.Button
    Friend WithEvents butYellow As System.Windows.Forms.Button
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents butGreen As System.Windows.Forms.Button
    Friend WithEvents butBlue As System.Windows.Forms.Button
    Friend WithEvents butViolet As System.Windows.Forms.Button
    Friend WithEvents butWhite As System.Windows.Forms.Button
    Friend WithEvents butBlack As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(formPrivMsg))
        Me.TextBox1 = New System.Windows.Forms.RichTextBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.butBlack = New System.Windows.Forms.Button
        Me.butWhite = New System.Windows.Forms.Button
        Me.butViolet = New System.Windows.Forms.Button
        Me.butBlue = New System.Windows.Forms.Button
        Me.butGreen = New System.Windows.Forms.Button
        Me.butYellow = New System.Windows.Forms.Button
        Me.butOrange = New System.Windows.Forms.Button
        Me.butRed = New System.Windows.Forms.Button
        Me.butColorChooser = New System.Windows.Forms.Button
        Me.butErase = New System.Windows.Forms.Button
        Me.butDraw = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TrackBarInkWidth = New System.Windows.Forms.TrackBar
        Me.butSendInk = New System.Windows.Forms.Button
        Me.InkPicture1 = New Microsoft.Ink.InkPicture
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.CmdScrollBar = New System.Windows.Forms.VScrollBar
        Me.butSend = New System.Windows.Forms.Button
        Me.txtSend = New Microsoft.Ink.InkEdit
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.TrackBarInkWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.TextBox1.Size = New System.Drawing.Size(528, 136)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = ""
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Join Channel"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 144)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(528, 200)
        Me.TabControl1.TabIndex = 25
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.butBlack)
        Me.TabPage2.Controls.Add(Me.butWhite)
        Me.TabPage2.Controls.Add(Me.butViolet)
        Me.TabPage2.Controls.Add(Me.butBlue)
        Me.TabPage2.Controls.Add(Me.butGreen)
        Me.TabPage2.Controls.Add(Me.butYellow)
        Me.TabPage2.Controls.Add(Me.butOrange)
        Me.TabPage2.Controls.Add(Me.butRed)
        Me.TabPage2.Controls.Add(Me.butColorChooser)
        Me.TabPage2.Controls.Add(Me.butErase)
        Me.TabPage2.Controls.Add(Me.butDraw)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.TrackBarInkWidth)
        Me.TabPage2.Controls.Add(Me.butSendInk)
        Me.TabPage2.Controls.Add(Me.InkPicture1)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Controls.Add(Me.Button5)
        Me.TabPage2.Controls.Add(Me.Button6)
        Me.TabPage2.Controls.Add(Me.Button7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(520, 174)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ink"
        '
        'butBlack
        '
        Me.butBlack.BackColor = System.Drawing.Color.Black
        Me.butBlack.Location = New System.Drawing.Point(488, 152)
        Me.butBlack.Name = "butBlack"
        Me.butBlack.Size = New System.Drawing.Size(24, 16)
        Me.butBlack.TabIndex = 36
        '
        'butWhite
        '
        Me.butWhite.BackColor = System.Drawing.Color.White
        Me.butWhite.Location = New System.Drawing.Point(464, 152)
        Me.butWhite.Name = "butWhite"
        Me.butWhite.Size = New System.Drawing.Size(24, 16)
        Me.butWhite.TabIndex = 35
        '
        'butViolet
        '
        Me.butViolet.BackColor = System.Drawing.Color.Violet
        Me.butViolet.Location = New System.Drawing.Point(440, 152)
        Me.butViolet.Name = "butViolet"
        Me.butViolet.Size = New System.Drawing.Size(24, 16)
        Me.butViolet.TabIndex = 34
        '
        'butBlue
        '
        Me.butBlue.BackColor = System.Drawing.Color.Blue
        Me.butBlue.Location = New System.Drawing.Point(416, 152)
        Me.butBlue.Name = "butBlue"
        Me.butBlue.Size = New System.Drawing.Size(24, 16)
        Me.butBlue.TabIndex = 33
        '
        'butGreen
        '
        Me.butGreen.BackColor = System.Drawing.Color.Green
        Me.butGreen.Location = New System.Drawing.Point(488, 136)
        Me.butGreen.Name = "butGreen"
        Me.butGreen.Size = New System.Drawing.Size(24, 16)
        Me.butGreen.TabIndex = 32
        '
        'butYellow
        '
        Me.butYellow.BackColor = System.Drawing.Color.Yellow
        Me.butYellow.Location = New System.Drawing.Point(464, 136)
        Me.butYellow.Name = "butYellow"
        Me.butYellow.Size = New System.Drawing.Size(24, 16)
        Me.butYellow.TabIndex = 31
        '
        'butOrange
        '
        Me.butOrange.BackColor = System.Drawing.Color.Orange
        Me.butOrange.Location = New System.Drawing.Point(440, 136)
        Me.butOrange.Name = "butOrange"
        Me.butOrange.Size = New System.Drawing.Size(24, 16)
        Me.butOrange.TabIndex = 30
        '
        'butRed
        '
        Me.butRed.BackColor = System.Drawing.Color.Red
        Me.butRed.Location = New System.Drawing.Point(416, 136)
        Me.butRed.Name = "butRed"
        Me.butRed.Size = New System.Drawing.Size(24, 16)
        Me.butRed.TabIndex = 29
        '
        'butColorChooser
        '
        Me.butColorChooser.BackColor = System.Drawing.SystemColors.ControlText
        Me.butColorChooser.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butColorChooser.ForeColor = System.Drawing.Color.Silver
        Me.butColorChooser.Location = New System.Drawing.Point(480, 104)
        Me.butColorChooser.Name = "butColorChooser"
        Me.butColorChooser.Size = New System.Drawing.Size(24, 24)
        Me.butColorChooser.TabIndex = 25
        Me.butColorChooser.Text = "..."
        '
        'butErase
        '
        Me.butErase.Image = CType(resources.GetObject("butErase.Image"), System.Drawing.Image)
        Me.butErase.Location = New System.Drawing.Point(448, 104)
        Me.butErase.Name = "butErase"
        Me.butErase.Size = New System.Drawing.Size(24, 24)
        Me.butErase.TabIndex = 23
        '
        'butDraw
        '
        Me.butDraw.BackColor = System.Drawing.SystemColors.Control
        Me.butDraw.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.butDraw.Image = CType(resources.GetObject("butDraw.Image"), System.Drawing.Image)
        Me.butDraw.Location = New System.Drawing.Point(416, 104)
        Me.butDraw.Name = "butDraw"
        Me.butDraw.Size = New System.Drawing.Size(24, 24)
        Me.butDraw.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(416, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 24)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Draw/Erase/Color"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(416, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 27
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
        Me.TrackBarInkWidth.TabIndex = 26
        Me.TrackBarInkWidth.TickFrequency = 40
        Me.TrackBarInkWidth.Value = 50
        '
        'butSendInk
        '
        Me.butSendInk.Location = New System.Drawing.Point(416, 8)
        Me.butSendInk.Name = "butSendInk"
        Me.butSendInk.Size = New System.Drawing.Size(64, 24)
        Me.butSendInk.TabIndex = 21
        Me.butSendInk.Text = "Send"
        '
        'InkPicture1
        '
        Me.InkPicture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InkPicture1.Location = New System.Drawing.Point(8, 8)
        Me.InkPicture1.MarginX = -2147483648
        Me.InkPicture1.MarginY = -2147483648
        Me.InkPicture1.Name = "InkPicture1"
        Me.InkPicture1.Size = New System.Drawing.Size(400, 160)
        Me.InkPicture1.TabIndex = 19
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.CmdScrollBar)
        Me.TabPage1.Controls.Add(Me.butSend)
        Me.TabPage1.Controls.Add(Me.txtSend)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(520, 174)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Text"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(4, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(16, 48)
        Me.Button1.TabIndex = 31
        Me.Button1.Text = "/"
        '
        'CmdScrollBar
        '
        Me.CmdScrollBar.LargeChange = 1
        Me.CmdScrollBar.Location = New System.Drawing.Point(448, 8)
        Me.CmdScrollBar.Maximum = 1
        Me.CmdScrollBar.Name = "CmdScrollBar"
        Me.CmdScrollBar.Size = New System.Drawing.Size(16, 48)
        Me.CmdScrollBar.TabIndex = 28
        '
        'butSend
        '
        Me.butSend.Location = New System.Drawing.Point(464, 8)
        Me.butSend.Name = "butSend"
        Me.butSend.Size = New System.Drawing.Size(48, 48)
        Me.butSend.TabIndex = 26
        Me.butSend.Text = "Send"
        '
        'txtSend
        '
        Me.txtSend.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSend.Location = New System.Drawing.Point(24, 8)
        Me.txtSend.Multiline = False
        Me.txtSend.Name = "txtSend"
        Me.txtSend.Size = New System.Drawing.Size(424, 48)
        Me.txtSend.TabIndex = 25
        Me.txtSend.Text = ""
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem16, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem11, Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.MenuItem15})
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "/"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "/clear"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "/describe"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "/do"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.Text = "/help"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 5
        Me.MenuItem7.Text = "/join"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 6
        Me.MenuItem16.Text = "/list"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "/mode"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 8
        Me.MenuItem9.Text = "/msg"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Text = "/motd"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 10
        Me.MenuItem11.Text = "/nick"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 11
        Me.MenuItem12.Text = "/part"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 12
        Me.MenuItem13.Text = "/ping"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 13
        Me.MenuItem14.Text = "/topic"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 14
        Me.MenuItem15.Text = "/whois"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Red
        Me.Button2.Location = New System.Drawing.Point(424, 136)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 16)
        Me.Button2.TabIndex = 29
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Blue
        Me.Button3.Location = New System.Drawing.Point(424, 152)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(24, 16)
        Me.Button3.TabIndex = 33
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Blue
        Me.Button4.Location = New System.Drawing.Point(424, 152)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(24, 16)
        Me.Button4.TabIndex = 33
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Orange
        Me.Button5.Location = New System.Drawing.Point(440, 136)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(24, 16)
        Me.Button5.TabIndex = 30
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Violet
        Me.Button6.Location = New System.Drawing.Point(440, 152)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(24, 16)
        Me.Button6.TabIndex = 34
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Red
        Me.Button7.Location = New System.Drawing.Point(424, 136)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(24, 16)
        Me.Button7.TabIndex = 29
        '
        'formPrivMsg
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 353)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TextBox1)
        Me.Menu = Me.MainMenu1
        Me.Name = "formPrivMsg"
        Me.Text = "formPrivMsg"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.TrackBarInkWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
