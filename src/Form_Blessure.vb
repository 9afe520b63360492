' Edits the injury record and the concussion list of the licensee set through licblesse, then
' updates the image of the calling button. On load the form keeps the original injury and its
' location array so Abandon can restore them. Redessine fills the controls and the body map from
' blesse.blessure. Clicks on the body-map buttons add or remove location numbers, and context-menu
' items act on the concussion picked last with the right mouse. Enregistrer writes the comment and
' check boxes back, and drops an injury that has no location.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports SaisieFeuilleHand.selrivan

Public Class Form_Blessure
    'Formulaire de saisie de Blessures.

#Region "Declarations"
    Private Labels_Commotion() As Label
    ''' <summary>
    ''' Injury held by blesse when the form opened, put back by Abandon.
    ''' </summary>
    Private memoblessure As blessure
    ''' <summary>
    ''' Location array of that original injury, kept apart because clicks replace
    ''' blesse.blessure.localisation and Abandon reattaches this one.
    ''' </summary>
    Private memolocalisation As Object = Nothing
    Private blesse As lic
    Private SenderButton As Button = Nothing
    ''' <summary>
    ''' Index of the concussion label last pressed with the mouse, or -1 when its name has no
    ''' underscore.
    ''' </summary>
    Private MemoCommotionSel As Integer = -1
    ''' <summary>
    ''' One flag per location number, sized at load to DES_BLESSURE and indexed by the number
    ''' carried by each body-map button.
    ''' </summary>
    Private blessure_active() As Boolean
#End Region

#Region "proprietesetvariablesdeclarées"
    Public Property licblesse() As lic
        Set(value As lic)
            blesse = value
        End Set
        Get
            Return blesse
        End Get
    End Property
    Public Property Sender_Button() As Button
        Set(value As Button)
            SenderButton = value
        End Set
        Get
            Return SenderButton
        End Get
    End Property
#End Region

#Region "Gestion Boutons"

    Private Sub Button_Enregistrer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Enregistrer.Click
        'ajouter la selection au licencié sélectionné
        If IsNothing(blesse.blessure) OrElse blesse.blessure.localisation.Count = 0 Then
            blesse.blessure = Nothing
        Else
            blesse.blessure.commentaire = RichText_Commentaire.Text
            blesse.blessure.evacuation = CheckBoxEvac.Checked
            blesse.blessure.intervention_med = CheckBoxInterv.Checked
        End If

        Maj_Sender(SenderButton)

        Close()
    End Sub

    ''' <summary>
    ''' The button shows the active image when there is an injury or at least one concussion, and
    ''' the plain image only when there are neither.
    ''' </summary>
    Private Sub Maj_Sender(ByRef senderButton As Button)
        'met à jour l'image du bouton en fonction de l'existence ou pas d'une blessure ou de commotions
        Try
            If IsNothing(senderButton) Then
                Exit Sub
            End If

            If IsNothing(blesse.blessure) Then
                senderButton.Image = My.Resources.blessure
            Else
                senderButton.Image = My.Resources.blessure_act
            End If
            If blesse.Commotions.Count > 0 Then
                senderButton.Image = My.Resources.blessure_act
            End If
            senderButton.Refresh()
        Catch ex As Exception
            traiterreur(False, "Erreur blessure " & ex.Message, True)
        End Try
    End Sub

    Private Sub Button_Abandon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Abandon.Click
        ' Only the location array is restored here. The comment and check boxes are copied onto
        ' the injury only by Enregistrer.
        If Not IsNothing(Me.memoblessure) Then Me.memoblessure.localisation = memolocalisation
        blesse.blessure = Me.memoblessure
        Maj_Sender(SenderButton)
        Close()
    End Sub

    Private Sub Button_Effacer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Effacer.Click
        blesse.blessure = Nothing
        ' Redessine creates a new empty injury, so the cleared form stays editable.
        Redessine()
    End Sub

    Private Sub FormBlessure_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

#End Region

#Region "Gestion Blessures"

    Private Sub FormBlessure_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim ctrl As Control
        Try
            If IsNothing(blesse) Then
                Me.Close()
            End If

            ' The form works directly on blesse.blessure, so this reference and memolocalisation
            ' are the only copies of the state to return to.
            memoblessure = blesse.blessure
            If Not IsNothing(memoblessure) Then memolocalisation = memoblessure.localisation
            ReDim blessure_active(FonctionsFeuille.DES_BLESSURE.Count - 1)

            'ajoute au collections des events les 3 events associés aux boutons de blessures
            For Each ctrl In Me.Controls
                ' Any control whose name contains Button_Bl becomes a body-map button, and its Tag
                ' must hold its location number.
                If InStr(ctrl.Name, "Button_Bl") <> 0 Then
                    AddHandler ctrl.Click, AddressOf Traite_ClickBless
                    AddHandler ctrl.MouseHover, AddressOf Traite_MouseHoverBless
                    AddHandler ctrl.MouseLeave, AddressOf Traite_MouseLeaveBless
                End If
            Next
            Redessine()
        Catch ex As Exception
            traiterreur(False, "Erreur blessure " & ex.Message, True)
        End Try
    End Sub

    Private Sub Sel_Commotion(sender As Object, e As EventArgs)
        'identifie le label sélectionné pour le menu contextuel
        Dim p As Integer

        Try
            ' Label names are built as LabelComm_i in Aff_Commotion, so the text after the
            ' underscore is the array index, e.g. LabelComm_2 gives 2.
            p = sender.name.indexof("_")
            If p >= 0 Then
                MemoCommotionSel = CInt(sender.name.substring(p + 1))
            Else
                MemoCommotionSel = -1
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur Sel_commotion " & ex.Message, True)
        End Try
    End Sub
    Private Sub Aff_Commotion()
        'créer les labels de commotions
        Dim i As Integer
        Try

            ' With no concussion the group is only hidden, and labels from an earlier display stay
            ' in it.
            Grp_Commotion.Visible = blesse.Commotions.Count > 0
            If blesse.Commotions.Count <= 0 Then Exit Sub

            ' Labels are rebuilt from scratch on each call, one row per concussion in array order,
            ' styled after the Label_Comm template.
            Grp_Commotion.Controls.Clear()
            Grp_Commotion.RowCount = blesse.Commotions.Count

            ReDim Labels_Commotion(blesse.Commotions.Count - 1)

            For i = 0 To blesse.Commotions.Count - 1
                Label_Comm.Visible = True
                Labels_Commotion(i) = New Label
                Labels_Commotion(i).Name = "LabelComm_" & i
                Labels_Commotion(i).CreateControl()
                Labels_Commotion(i).Font = Label_Comm.Font
                Labels_Commotion(i).ForeColor = Label_Comm.ForeColor
                Labels_Commotion(i).Size = Label_Comm.Size
                Labels_Commotion(i).Text = blesse.Commotions(i).Aff_Commotion()
                Labels_Commotion(i).Visible = True
                Labels_Commotion(i).ContextMenuStrip = ContextMenuCommotion
                AddHandler Labels_Commotion(i).MouseDown, AddressOf Sel_Commotion
                Grp_Commotion.Controls.Add(Labels_Commotion(i), 0, i)
            Next i
            Grp_Commotion.Refresh()
        Catch ex As Exception
            traiterreur(False, "Erreur Aff_Commotion " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Sub ButtonAddCommotion_Click(sender As Object, e As EventArgs) Handles ButtonAddCommotion.Click
        Dim Temps As Integer = -1
        Dim i As Integer

        Try
            Dim st As String = InputBox("Entrez le temps de match où le protocole commotion est survenu sous la forme 'mm:ss'", "Ajout Protocole Commotion")
            ' Input is minutes:seconds turned into seconds, e.g. "12:30" gives 12*60+30 = 750.
            ' Text without a colon leaves -1, and text that is not a number raises the error
            ' message.
            Dim ix As Integer = st.IndexOf(":")
            If ix >= 0 Then
                Temps = CInt(st.Substring(0, ix)) * 60 + CInt(st.Substring(ix + 1))
            End If
        Catch ex As Exception
            traiterreur(False, "Format de Saisie Incorrect", True)
        End Try

        ' Only a time above zero is added, so "0:00" or bad input adds nothing.
        If Temps > 0 Then
            ' Grows the array by one element and fills the last slot.
            ReDim Preserve blesse.Commotions(blesse.Commotions.Count)
            i = blesse.Commotions.Count - 1
            blesse.Commotions(i).Moment = Temps
            If MsgBox("Le joueur " & " a t'il été autorisé par son Officiel Responsable à reprendre le jeu ? ",
                    MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo,
                    "Protocole Commotions") = MsgBoxResult.Yes Then
                blesse.Commotions(i).Poursuite = True
            Else
                blesse.Commotions(i).Poursuite = False
            End If

            ' Insertion step that keeps the list in ascending Moment. E.g. {300, 900} plus 600:
            ' i=2, 600<900 swaps to {300,600,900}; i=1, 600>300 stops.
            While i > 0
                If blesse.Commotions(i).Moment < blesse.Commotions(i - 1).Moment Then
                    Dim memovar As Integer = blesse.Commotions(i).Moment
                    Dim memobool As Boolean = blesse.Commotions(i).Poursuite
                    blesse.Commotions(i) = blesse.Commotions(i - 1)
                    blesse.Commotions(i - 1).Moment = memovar
                    blesse.Commotions(i - 1).Poursuite = memobool
                Else
                    ' Sets i to 1 so that the decrement below ends the loop once the new entry is
                    ' in place.
                    i = 1
                End If
                i -= 1
            End While
        End If
        Aff_Commotion()

    End Sub

    Private Sub Redessine()
        'positionne dans l'image les boutons de blessures en couleur ou fond gris
        'positionne sous l'image la liste des blessures actives
        Dim ctrl As Object
        Dim t() As String
        Try
            ' Shows the licensee as upper-case last name, lower-case first name and licence
            ' number.
            Info_Blesse.Text = blesse.nom.ToUpper() + " " + blesse.prenom.ToLower() + " Licence:" & blesse.NumLicence

            If IsNothing(blesse.blessure) Then
                ' A blank injury is created so the controls below always have an object to read
                ' and clicks have one to write to.
                blesse.blessure = New blessure
            End If
            CheckBoxInterv.Checked = blesse.blessure.intervention_med
            CheckBoxEvac.Checked = blesse.blessure.evacuation
            RichText_Commentaire.Text = blesse.blessure.commentaire

            For Each ctrl In Me.Controls
                ' Body-map buttons are recognised by a three-part name whose middle part is BL,
                ' the last part being the location number.
                t = CType(ctrl.Name, String).ToUpper.Split("_"c)
                If t.Count = 3 AndAlso t(1) = "BL" Then
                    ' A location is active when its number, as text, is in the injury's location
                    ' array.
                    If Array.IndexOf(blesse.blessure.localisation, t(2)) >= 0 Then
                        ctrl.BackgroundImage = My.Resources.blessure_act
                        blessure_active(CInt(t(2))) = True
                    Else
                        ctrl.BackgroundImage = My.Resources.blessure
                        blessure_active(CInt(t(2))) = False
                    End If
                End If
            Next
            Init_DesBlessure()
            Aff_Commotion()

        Catch ex As Exception
            traiterreur(False, "Erreur blessure " & ex.Message, True)
        End Try
    End Sub

    Private Sub Init_DesBlessure()
        'mets à jour la zone de liste de la description des blessures
        Try
            TextLocBlessure.Text = ""
            If Not IsNothing(blesse.blessure) Then
                For Each st In blesse.blessure.localisation
                    ' Entries that are not numbers are skipped, and each other one becomes a line
                    ' naming its location from DES_BLESSURE.
                    If IsNumeric(st) Then
                        TextLocBlessure.Text += "Blessure " & DES_BLESSURE(CInt(st)) & vbCrLf
                    End If
                Next
            End If
            TextLocBlessure.Refresh()
        Catch ex As Exception
            traiterreur(False, "Erreur blessure " & ex.Message, True)
        End Try
    End Sub
    Private Sub Traite_ClickBless(ByVal sender As Object, ByVal e As EventArgs)
        'traite le click sur une blessure
        Try
            If IsNothing(blesse.blessure) Then
                blesse.blessure = New blessure
            End If
            ' The Tag is both the flag index and the value stored in the location array, so each
            ' button toggles one location.
            If Not blessure_active(sender.Tag) Then
                sender.BackgroundImage = My.Resources.blessure_act
                blessure_active(sender.Tag) = True
                If Array.IndexOf(blesse.blessure.localisation, sender.Tag) < 0 Then
                    ReDim Preserve blesse.blessure.localisation(blesse.blessure.localisation.Count)
                    blesse.blessure.localisation(blesse.blessure.localisation.Count - 1) = sender.Tag
                    ' Keeps the locations in order after each addition.
                    Array.Sort(blesse.blessure.localisation)
                End If
            Else
                sender.BackgroundImage = My.Resources.blessure
                blessure_active(sender.Tag) = False
                ' Removes the value by turning the array into ",a,b,c," and replacing ",tag," with
                ' ",". E.g. {"1","3","5"} less 3 gives ",1,5," and then "1,5".
                Dim k As String = String.Join(",", blesse.blessure.localisation)
                k = ("," & k & ",").Replace("," & CStr(sender.Tag) & ",", ",")
                k = k.Replace(",,", ",")
                k = k.Trim(","c)
                If k <> "" Then
                    blesse.blessure.localisation = k.Split(","c)
                Else
                    ' Removing the last location discards the whole injury, comment and check
                    ' boxes included.
                    blesse.blessure = Nothing
                End If

            End If
            Init_DesBlessure()
        Catch ex As Exception
            traiterreur(False, "Erreur blessure " & ex.Message, True)
        End Try
    End Sub

    Private Sub Traite_MouseHoverBless(ByVal sender As Object, ByVal e As EventArgs)
        'affiche la position de la blessure au passage de la souris.
        Try
            ' Popup appears 20 pixels right of and 12 pixels above the hovered button's top-left
            ' corner.
            Popup_Blessure.Location = New Drawing.Point(sender.Location.X + 20, sender.location.Y - 12)
            Popup_Blessure.Text = DES_BLESSURE(sender.Tag)
            Popup_Blessure.Visible = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Traite_MouseLeaveBless(ByVal sender As Object, ByVal e As EventArgs)
        'masque la position de la blessure quand la souris quitte le bouton.
        Try
            Popup_Blessure.Visible = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RazComm_Click(sender As Object, e As EventArgs) Handles RazCommotion.Click
        Dim i As Integer
        ' Moves each later concussion down one slot over the selected one, then the array is cut
        ' by one. With a single entry it becomes an empty array.
        For i = MemoCommotionSel To blesse.Commotions.Count - 2
            blesse.Commotions(i) = blesse.Commotions(i + 1)
        Next
        If blesse.Commotions.Count > 1 Then
            ReDim Preserve blesse.Commotions(blesse.Commotions.Count - 2)
        Else
            ReDim blesse.Commotions(-1)
        End If
        Aff_Commotion()
    End Sub

    Private Sub Modif_Commotion_Click(sender As Object, e As EventArgs) Handles Modif_Commotion.Click
        Dim i As Integer = MemoCommotionSel
        ' Toggles whether the player was allowed to resume, for the concussion picked through
        ' Sel_Commotion.
        If Not IsNothing(blesse.Commotions(i)) Then
            blesse.Commotions(i).Poursuite = Not blesse.Commotions(i).Poursuite
            Aff_Commotion()
        End If
    End Sub

#End Region
End Class
