' Keeps the form's input fields persistent between runs. On load, each text box and the half
' checkbox are filled from the application setting of the same name. On closing, their current
' values are written back and saved. Load and FormClosing mirror each other field for field.
Imports System.Windows.Forms

Public Class frmMain
    Inherits Form1
#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Load
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Values are copied as plain text with no parsing, so whatever was stored last time
        ' reappears unchanged.
        txtXYmove.Text = My.Settings.txtXYmove
        txtXYmill.Text = My.Settings.txtXYmill
        txtXYmillR.Text = My.Settings.txtXYmillR
        txtZav.Text = My.Settings.txtZav
        txtZmill.Text = My.Settings.txtZmill
        txtZfm.Text = My.Settings.txtZfm
        txtZmove.Text = My.Settings.txtZmove
        txtZto.Text = My.Settings.txtZto
        txtUnit.Text = My.Settings.txtUnit
        chkhalf.Checked = My.Settings.chkhalf
    End Sub

    ''' <summary>
    ''' Form Closing
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub frmMain_FormClosing(ByVal sender As Object, _
              ByVal e As System.Windows.Forms.FormClosingEventArgs) _
              Handles MyBase.FormClosing
        My.Settings.txtXYmove = txtXYmove.Text
        My.Settings.txtXYmill = txtXYmill.Text
        My.Settings.txtXYmillR = txtXYmillR.Text
        My.Settings.txtZav = txtZav.Text
        My.Settings.txtZmill = txtZmill.Text
        My.Settings.txtZfm = txtZfm.Text
        My.Settings.txtZmove = txtZmove.Text
        My.Settings.txtZto = txtZto.Text
        My.Settings.txtUnit = txtUnit.Text
        My.Settings.chkhalf = chkhalf.Checked
        ' Without Save, the assignments above stay in memory only and are lost when the
        ' application exits.
        My.Settings.Save()
    End Sub
End Class
