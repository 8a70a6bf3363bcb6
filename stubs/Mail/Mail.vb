' Stand-in for the user's mail program, reached through its automation object "MAPI.Session".
' Only the members MultiDEC calls. Showing a message to the user writes it as an .eml file
' (a draft any mail program opens) in the temp folder.
Namespace Messagerie

    <System.Runtime.InteropServices.ProgId("MAPI.Session")>
    Public Class Session

        Private Connecte As Boolean = False
        Private vOutbox As New Dossier

        Public Sub Logon()
            Connecte = True
        End Sub

        Public Sub Logoff()
            Connecte = False
        End Sub

        Public ReadOnly Property Outbox() As Dossier
            Get
                If Not Connecte Then Throw New InvalidOperationException("Session de messagerie non ouverte (Logon).")
                Return vOutbox
            End Get
        End Property

    End Class

    Public Class Dossier

        Public ReadOnly Property Messages() As New Messages

    End Class

    Public Class Messages

        Public Function Add(ByVal Subject As String, ByVal Text As String) As Message
            Return New Message With {.Subject = Subject, .Text = Text}
        End Function

    End Class

    Public Class Message

        Public Property Subject As String = ""
        Public Property Text As String = ""
        Public ReadOnly Property Recipients() As New System.Collections.Generic.List(Of String)

        ''' <summary>Montre le message à l'utilisateur : il est écrit en brouillon .eml dans le dossier temporaire.</summary>
        Public Sub Send(ByVal SaveCopy As Boolean, ByVal ShowDialog As Boolean)
            If Not ShowDialog Then Throw New NotSupportedException("Ce programme de messagerie ne sait que montrer le message à l'utilisateur.")
            Dim lEml As New System.Text.StringBuilder
            lEml.Append("To: " & String.Join(", ", Recipients) & vbCrLf)
            lEml.Append("Subject: =?utf-8?B?" & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(Subject)) & "?=" & vbCrLf)
            lEml.Append("MIME-Version: 1.0" & vbCrLf)
            lEml.Append("Content-Type: text/plain; charset=utf-8" & vbCrLf)
            lEml.Append("Content-Transfer-Encoding: 8bit" & vbCrLf)
            lEml.Append("X-Unsent: 1" & vbCrLf & vbCrLf)
            lEml.Append(Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
            Dim lFichier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "message-" & DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & ".eml")
            System.IO.File.WriteAllText(lFichier, lEml.ToString(), New System.Text.UTF8Encoding(False))
        End Sub

    End Class

End Namespace
