''' <summary>
''' Fil d'interface unique des tests : les formulaires du programme y sont créés et utilisés, et
''' les boîtes modales qu'ils ouvrent y sont répondues par un minuteur, dans l'ordre donné par
''' Repondre : pour un MsgBox le texte du bouton, pour un InputBox le texte saisi, pour une boîte de
''' fichier le nom du fichier, ou une action sur le formulaire modal.
''' </summary>
Public Module Ui

    ''' <summary>Textes des MsgBox affichés depuis le dernier Repondre.</summary>
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Reponses As New Queue(Of Object)
    Private ReadOnly Travaux As New Concurrent.BlockingCollection(Of Action)
    Private Fil As Threading.Thread
    Private Minuteur As Timer

    ''' <summary>
    ''' Resets the recorded messages and the answer queue together under the queue's lock, so the
    ''' timer never takes an answer from a half-filled queue; the answers are then consumed first
    ''' in, first out, one per modal box.
    ''' </summary>
    Public Sub Repondre(ParamArray pReponses() As Object)
        SyncLock Reponses
            Messages.Clear()
            Reponses.Clear()
            For Each r In pReponses
                Reponses.Enqueue(r)
            Next
        End SyncLock
    End Sub

    Public ReadOnly Property ReponsesRestantes As Integer
        Get
            ' Counts the answers not yet taken by the timer, so a test can check that every
            ' planned box actually appeared.
            Return Reponses.Count
        End Get
    End Property

    ''' <summary>Exécute l'action sur le fil d'interface et renvoie son exception.</summary>
    Public Sub Run(pAction As Action)
        ' The interface thread and its timer are created on the first call only and then serve
        ' every later action.
        If Fil Is Nothing Then
            Fil = New Threading.Thread(Sub()
                                 ' The timer is created on the interface thread, so its Tick also
                                 ' fires inside the message loop of a modal box opened by the
                                 ' running action, which lets the box be answered while that
                                 ' action is blocked.
                                 Minuteur = New Timer With {.Interval = 50}
                                 AddHandler Minuteur.Tick, AddressOf Repond
                                 Minuteur.Start()
                                 ' Runs the queued actions one at a time; the enumeration waits
                                 ' for new work and never ends.
                                 For Each t In Travaux.GetConsumingEnumerable()
                                     t()
                                 Next
                             End Sub)
            ' Windows Forms dialogs, file dialogs included, need a single-threaded apartment.
            Fil.SetApartmentState(Threading.ApartmentState.STA)
            ' A background thread does not keep the test process alive once the tests are done.
            Fil.IsBackground = True
            Fil.Start()
        End If
        Dim erreur As Exception = Nothing
        Using fini As New Threading.ManualResetEventSlim
            Travaux.Add(Sub()
                            Try
                                pAction()
                                ' Processes pending messages, such as closes or repaints caused by
                                ' the action, before the caller resumes.
                                Application.DoEvents()
                            Catch ex As Exception
                                erreur = ex
                            End Try
                            ' Signalled whether or not the action failed, so the waiting caller is
                            ' always released.
                            fini.Set()
                        End Sub)
            fini.Wait()
        End Using
        ' The exception raised on the interface thread is rethrown on the caller's thread,
        ' wrapped, with the original kept as the inner exception.
        If erreur IsNot Nothing Then Throw New Reflection.TargetInvocationException(erreur.Message, erreur)
    End Sub

    Public Function Champ(pObjet As Object, pNom As String) As Object
        Return pObjet.GetType().GetField(pNom, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).GetValue(pObjet)
    End Function

    Public Function Appelle(pObjet As Object, pNom As String, ParamArray pArgs() As Object) As Object
        Return pObjet.GetType().GetMethod(pNom, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).Invoke(pObjet, pArgs)
    End Function

    Private Function Bouton(pForm As Form, pTexte As String) As Button
        For Each b As Button In Controles(pForm).OfType(Of Button)()
            ' Mnemonic ampersands are removed before comparing, so "&Yes" matches "yes".
            If b.Text.Replace("&", "").Equals(pTexte, StringComparison.OrdinalIgnoreCase) Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Walks the control tree depth first, giving each parent before its children.
    ''' </summary>
    Private Iterator Function Controles(pParent As Control) As IEnumerable(Of Control)
        For Each c As Control In pParent.Controls
            Yield c
            For Each e In Controles(c)
                Yield e
            Next
        Next
    End Function

    Private Sub Repond(sender As Object, e As EventArgs)
        ' The last visible modal form in the open-forms list is taken as the box currently on top.
        Dim modal = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If modal Is Nothing Then Exit Sub
        ' Stopped while answering, because clicking a button or running an action can start a
        ' nested modal loop in which Tick would otherwise fire again; it is restarted in Finally.
        Minuteur.Stop()
        Try
            Dim reponse As Object = Nothing
            SyncLock Reponses
                If modal.GetType().Name = "MessageBoxForm" Then
                    ' The text of the message box is read from a private field before the box is
                    ' answered or closed.
                    Messages.Add(CStr(modal.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(modal)))
                End If
                If Reponses.Count > 0 Then reponse = Reponses.Dequeue()
            End SyncLock
            If reponse Is Nothing Then
                ' Sans réponse prévue, la boîte est fermée pour que le test ne reste pas bloqué.
                Messages.Add("(sans réponse) " & modal.Text)
                modal.Close()
            ElseIf TypeOf reponse Is Action(Of Form) Then
                CType(reponse, Action(Of Form))(modal)
            ElseIf modal.GetType().Name = "MessageBoxForm" Then
                Bouton(modal, CStr(reponse)).PerformClick()
            ElseIf modal.GetType().Name = "DialogForm" Then
                ' For a file box, the file name goes into the unnamed editable combo box, and then
                ' Save is clicked, or Open if there is no Save button.
                Controles(modal).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.Name = "").Text = CStr(reponse)
                Dim ok = If(Bouton(modal, "Save"), Bouton(modal, "Open"))
                ok.PerformClick()
            Else
                ' Any other modal box is handled as an input box: its first text box gets the
                ' answer, then OK is clicked.
                Controles(modal).OfType(Of TextBox)().First().Text = CStr(reponse)
                Bouton(modal, "OK").PerformClick()
            End If
        Finally
            Minuteur.Start()
        End Try
    End Sub

End Module
