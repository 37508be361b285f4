' Shows a settings dialog that reads six lines from cset.kjm in the current directory into its
' text boxes and ident checkbox on Load. Save writes them back in the same order. Okay and Cancel
' only hide the form and record the choice in sResult, which each Load resets to "Cancel".
Option Strict Off
Option Explicit On

Imports System.IO

Public Class formSettings
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub LoadSettings()

        Dim sFilename As String
        ' The path uses the current directory at call time, so loading and saving find the same
        ' file only if that directory is unchanged.
        sFilename = CurDir() & "\cset.kjm"

        If File.Exists(sFilename) Then

            Dim sr As StreamReader
            sr = File.OpenText(sFilename)
            If Not sr Is Nothing Then
                txtNickname.Text = sr.ReadLine()
                txtUsername.Text = sr.ReadLine()
                txtServer.Text = sr.ReadLine()
                txtPort.Text = sr.ReadLine()
                txtPersonal.Text = sr.ReadLine()
                Try
                    Dim sIdent As String
                    ' With a five-line file, ReadLine returns Nothing and Equals throws, so the
                    ' catch checks the box; any sixth line other than "1" unchecks it.
                    sIdent = sr.ReadLine()
                    If sIdent.Equals("1") Then
                        CheckBoxIdent.Checked = True
                    Else
                        CheckBoxIdent.Checked = False
                    End If
                Catch ex As Exception
                    CheckBoxIdent.Checked = True
                End Try

                sr.Close()
            End If

        End If

    End Sub

    Private Sub SaveSettings()
        Dim SW As StreamWriter
        SW = File.CreateText(CurDir() & "\cset.kjm")

        ' Line order must match the reads in LoadSettings; CreateText replaces any existing file.
        SW.WriteLine(txtNickname.Text)
        SW.WriteLine(txtUsername.Text)
        SW.WriteLine(txtServer.Text)
        SW.WriteLine(txtPort.Text)
        SW.WriteLine(txtPersonal.Text)
        If Me.CheckBoxIdent.Checked = True Then
            SW.WriteLine("1")
        Else
            SW.WriteLine("0")
        End If


        SW.Close()


    End Sub
    Public sResult As String

    Private Sub formSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        butOkay.Select()

        sResult = "Cancel"
        LoadSettings()

    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Hide()
        sResult = "Cancel"
    End Sub

    ''' <summary>
    ''' Hiding instead of closing keeps the fields readable after the dialog returns.
    ''' </summary>
    Private Sub butOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOkay.Click
        Me.Hide()
        sResult = "Okay"
    End Sub

    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click
        SaveSettings()
        MsgBox("Settings saved.", MsgBoxStyle.OKOnly, Nothing)
    End Sub

    ''' <summary>
    ''' The ident checkbox is left as is, and nothing is written until Save.
    ''' </summary>
    Private Sub ButClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButClearAll.Click
        txtNickname.Text = ""
        txtUsername.Text = ""
        txtServer.Text = ""
        txtPort.Text = ""
        txtPersonal.Text = ""
    End Sub
End Class
