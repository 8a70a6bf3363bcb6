' Registration dialog: loading fills the software code from getCPUID and seeds a template in
' txtEmail. The send button rebuilds that text from the form fields and opens it in a MAPI mail
' popup. A second button stores MajBibli's outcome in Result for the caller to read, while OK and
' Cancel only set DialogResult and close.
Imports MultiDEC.MainMod
Imports MultiDEC.SendFileTo
Imports MultiDEC.MainForm

Public Class frmRegister
    Public txtEmail$
    Public Result As Boolean = False
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub frmRegister_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtCodeLogiciel.Text = getCPUID()
        txtEmail &= "Votre Société : " & vbCrLf
        txtEmail &= "Votre Nom : " & vbCrLf
        txtEmail &= "Votre Tél : " & vbCrLf
        txtEmail &= "Votre Email : " & vbCrLf
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim moMail As Object = New MAPI
        moMail.AddRecipientTo("multidec@cyrazo.com")
        ' Plain assignment discards the template built at load, so each click starts over from
        ' frmParam's caption.
        txtEmail = frmParam.Text & vbCrLf
        txtEmail &= "Votre Société : " & txtSociété.Text & vbCrLf
        txtEmail &= "Votre Nom : " & txtNom.Text & vbCrLf
        txtEmail &= "Votre Tél : " & txtTéléphone.Text & vbCrLf
        txtEmail &= "Votre Email : " & txtAdresseEmail.Text & vbCrLf
        txtEmail &= "Votre Code Logiciel : " & txtCodeLogiciel.Text & vbCrLf

        moMail.SendMailPopup("Enregistrement MultiDEC " & txtSociété.Text, txtEmail)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Result stays False unless this button is clicked.
        Result = MajBibli()
    End Sub
End Class
