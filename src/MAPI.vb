Namespace SendFileTo

    ''' <summary>
    ''' Courriel confié au programme de messagerie de l'utilisateur par l'objet d'automatisation
    ''' de la messagerie ("MAPI.Session") : le message s'ouvre à l'écran, prêt à envoyer.
    ''' </summary>
    Public Class MAPI

        Private Destinataires As New List(Of String)

        Public Sub AddRecipientTo(ByVal email As String)
            Destinataires.Add(email)
        End Sub

        Public Sub SendMailPopup(ByVal strSubject As String, ByVal strBody As String)
            Dim Session As Object = CreateObject("MAPI.Session")
            Session.Logon()
            Try
                Dim Message As Object = Session.Outbox.Messages.Add(strSubject, strBody)
                For Each email As String In Destinataires
                    Message.Recipients.Add(email)
                Next
                ' SaveCopy, ShowDialog : le message est montré à l'utilisateur qui l'envoie lui-même.
                Message.Send(True, True)
            Finally
                Session.Logoff()
            End Try
        End Sub

    End Class

End Namespace
