Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'The server window of the current connection.
    Private frmServer As cmdLog

    Private Sub MenuItemConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemConnect.Click

        Dim frmSettings As New formSettings
        frmSettings.ShowDialog()
        'Mono leaves the window disabled when a dialog ends by Hide, as formSettings' buttons do.
        Me.Enabled = True

        If frmSettings.sResult = "Okay" Then

            frmServer = New cmdLog
            frmServer.sNickname = frmSettings.txtNickname.Text
            frmServer.sUsername = frmSettings.txtUsername.Text
            frmServer.sServer = frmSettings.txtServer.Text
            frmServer.sPort = frmSettings.txtPort.Text
            frmServer.sPersonal = frmSettings.txtPersonal.Text
            frmServer.bIdentEnabled = frmSettings.CheckBoxIdent.Checked
            frmServer.MdiParent = Me
            'Mono would scale the controls for its wider font after Resize has placed them, and push Send out of the window.
            frmServer.AutoScale = False

            'Set before Show: Mono copies the menu, as it is then, into the menu merged with the child's.
            MenuItemConnect.Enabled = False
            MenuItemDisconnect.Enabled = True

            frmServer.Show()

        End If

        frmSettings.Dispose()

    End Sub

    Private Sub MenuItemDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDisconnect.Click

        'cmdLog_Closed closes the connection and the server's windows and enables Connect again.
        frmServer.Close()

    End Sub

    Public Function CreateChannelForm(ByVal sName As String) As formChannel

        Dim frm As New formChannel
        frm.MdiParent = Me
        frm.Text = sName
        Return frm

    End Function

    Public Function CreatePrivMsgForm(ByVal sNick As String) As formPrivMsg

        Dim frm As New formPrivMsg
        frm.MdiParent = Me
        frm.Text = sNick
        frm.Show()
        Return frm

    End Function

End Class
