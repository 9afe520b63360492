' Handles two kinds of events on the beach scoresheet form: editing an official's mileage
' allowance and clicking an injury button. Both split the control's Name on underscores, and the
' second part is a numeric slot that picks a person. Sibling controls are found by rebuilding
' names from the first two parts. Mileage edits recompute the displayed total of mileage plus fee
' and then either fill or reset the matching expense record in FeuilleEdite. Injury clicks resolve
' the licence for the slot, open the injury dialog, and then refresh the injury texts.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports SaisieFeuilleHand.FonctionsDivers
Imports SaisieFeuilleHand.Partage
Imports ZXing


Partial Public Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The sender name has the form prefix_slot_…, so the mileage, fee and total boxes of the same
    ''' row are named prefix_slot_indkil, _indfct and _indtot. Each Find(...)(0) expects that
    ''' control to exist.
    ''' </summary>
    Private Sub chgt_indkil(sender As Object, e As EventArgs)
        Dim lsttxt() As String = sender.Name.Split("_")
        Dim ctrl_indkil As String = lsttxt(0) + "_" + lsttxt(1) + "_indkil"
        Dim ctrl_indfct As String = lsttxt(0) + "_" + lsttxt(1) + "_indfct"
        Dim ctrl_indtot As String = lsttxt(0) + "_" + lsttxt(1) + "_indtot"

        ' Dots become commas so that a typed decimal point passes IsNumeric and converts under a
        ' culture whose decimal separator is a comma.
        sender.text = Replace(sender.text, ".", ",")
        ' A non-empty, non-numeric entry is wiped and reported, and the method exits before the
        ' total or any record is touched.
        If Not IsNumeric(sender.text) And sender.text <> "" Then
            sender.text = ""
            MsgBox("L'indemnité kilométrique doit être numérique")
            Exit Sub
        End If

        ' The total is the mileage box plus the fee box, and an empty box counts as zero. For
        ' example, mileage "12,5" and fee "30" give 42.5, which is shown as "42,50 € ". The
        ' mileage box may be the sender itself.
        Dim frais_tot As Single = 0
        If Me.Controls.Find(ctrl_indkil, True)(0).Text <> "" Then
            frais_tot = Me.Controls.Find(ctrl_indkil, True)(0).Text
        End If
        If Me.Controls.Find(ctrl_indfct, True)(0).Text <> "" Then
            frais_tot = frais_tot + CSng(Me.Controls.Find(ctrl_indfct, True)(0).Text)
        End If
        ' The total is shown when it is nonzero or mileage was typed. Otherwise both boxes are
        ' blanked and the slot's expense record is reset with Raz.
        If frais_tot <> 0 Or sender.text <> "" Then
            Me.Controls.Find(ctrl_indtot, True)(0).Text = Format(frais_tot, "###.00 € ")
            ' A cleared mileage beside a fee still shown clears only the mileage of the record.
            If sender.text = "" AndAlso Not IsNothing(Frais_Off(CInt(lsttxt(1)))) Then Frais_Off(CInt(lsttxt(1))).Indkil = 0
        Else
            Me.Controls.Find(ctrl_indtot, True)(0).Text = ""
            sender.text = ""

            ' lsttxt(1) is a string compared with integer cases, so VB converts it. Slots 3 and 4
            ' have no expense record here, so nothing is reset for them.
            Select Case lsttxt(1)
                Case 1
                    FeuilleEdite.frais_secretaire.Raz()
                Case 2
                    FeuilleEdite.frais_chronometreur.Raz()
                Case 5
                    FeuilleEdite.frais_tuteur.Raz()
                Case 6
                    FeuilleEdite.frais_delegue.Raz()
                Case 7
                    FeuilleEdite.frais_suiv.Raz()
                Case 8
                    FeuilleEdite.frais_arb1.Raz()
                Case 9
                    FeuilleEdite.frais_arb2.Raz()
                Case 10
                    FeuilleEdite.frais_accompagnateur.Raz()
                Case 11
                    FeuilleEdite.frais_accompagnateur_ea.Raz()
                Case 12
                    FeuilleEdite.frais_delegue_off.Raz()
            End Select
        End If

        ' With mileage present, the slot's record gets the official's licence, a fixed
        ' index_frais, the mileage text converted on assignment, and saisi = True. The index_frais
        ' values do not follow the slot numbers; for example, slot 8 (arbitre1) stores 1 and slot
        ' 1 (secretaire) stores 4.
        If sender.text <> "" Then
            Select Case lsttxt(1)
                Case 1
                    FeuilleEdite.frais_secretaire.lic = FeuilleEdite.secretaire
                    FeuilleEdite.frais_secretaire.index_frais = 4
                    FeuilleEdite.frais_secretaire.Indkil = sender.text
                    FeuilleEdite.frais_secretaire.saisi = True
                Case 2
                    FeuilleEdite.frais_chronometreur.lic = FeuilleEdite.chronometreur
                    FeuilleEdite.frais_chronometreur.index_frais = 5
                    FeuilleEdite.frais_chronometreur.Indkil = sender.text
                    FeuilleEdite.frais_chronometreur.saisi = True
                Case 5
                    FeuilleEdite.frais_tuteur.lic = FeuilleEdite.tuteur
                    FeuilleEdite.frais_tuteur.index_frais = 6
                    FeuilleEdite.frais_tuteur.Indkil = sender.text
                    FeuilleEdite.frais_tuteur.saisi = True
                Case 6
                    FeuilleEdite.frais_delegue.lic = FeuilleEdite.delegue
                    FeuilleEdite.frais_delegue.index_frais = 3
                    FeuilleEdite.frais_delegue.Indkil = sender.text
                    FeuilleEdite.frais_delegue.saisi = True
                Case 7
                    FeuilleEdite.frais_suiv.lic = FeuilleEdite.suiveur
                    FeuilleEdite.frais_suiv.index_frais = 7
                    FeuilleEdite.frais_suiv.Indkil = sender.text
                    FeuilleEdite.frais_suiv.saisi = True
                Case 8
                    FeuilleEdite.frais_arb1.lic = FeuilleEdite.arbitre1
                    FeuilleEdite.frais_arb1.index_frais = 1
                    FeuilleEdite.frais_arb1.Indkil = sender.text
                    FeuilleEdite.frais_arb1.saisi = True
                Case 9
                    FeuilleEdite.frais_arb2.lic = FeuilleEdite.arbitre2
                    FeuilleEdite.frais_arb2.index_frais = 2
                    FeuilleEdite.frais_arb2.Indkil = sender.text
                    FeuilleEdite.frais_arb2.saisi = True
                Case 10
                    FeuilleEdite.frais_accompagnateur.lic = FeuilleEdite.accompagnateur
                    FeuilleEdite.frais_accompagnateur.index_frais = 8
                    FeuilleEdite.frais_accompagnateur.Indkil = sender.text
                    FeuilleEdite.frais_accompagnateur.saisi = True
                Case 11
                    FeuilleEdite.frais_accompagnateur_ea.lic = FeuilleEdite.accompagnateur_ea
                    FeuilleEdite.frais_accompagnateur_ea.index_frais = 9
                    FeuilleEdite.frais_accompagnateur_ea.Indkil = sender.text
                    FeuilleEdite.frais_accompagnateur_ea.saisi = True
                Case 12
                    FeuilleEdite.frais_delegue_off.lic = FeuilleEdite.delegue_off
                    FeuilleEdite.frais_delegue_off.index_frais = 10
                    FeuilleEdite.frais_delegue_off.Indkil = sender.text
                    FeuilleEdite.frais_delegue_off.saisi = True
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Finds the licence of the person behind an injury button and opens the injury dialog for that
    ''' person.
    ''' </summary>
    Private Sub blessure_click(sender As Object, e As EventArgs)

        Dim lsttxt() As String
        Dim currlic As selrivan.lic = Nothing
        lsttxt = sender.Name.Split("_")
        ' Prefix "R" or "V" picks one of two teams. A number up to NBJOUEURS is a 1-based player
        ' row. A higher number is an official row offset by NBJOUEURS, so NBJOUEURS + 1 maps to
        ' officials index 0.
        Select Case lsttxt(0)
            Case "R"
                If CDbl(lsttxt(1)) <= NBJOUEURS Then
                    currlic = FeuilleEdite.joueurs_rec.listeJou(CInt(CDbl(lsttxt(1)) - 1)).lic
                Else
                    currlic = FeuilleEdite.officiels_rec.listeJou(CInt(CDbl(lsttxt(1)) - NBJOUEURS - 1)).lic
                End If
            Case "V"
                If CDbl(lsttxt(1)) <= NBJOUEURS Then
                    currlic = FeuilleEdite.joueurs_vis.listeJou(CInt(CDbl(lsttxt(1)) - 1)).lic
                Else
                    currlic = FeuilleEdite.officiels_vis.listeJou(CInt(CDbl(lsttxt(1)) - NBJOUEURS - 1)).lic
                End If
            Case Else
                ' Any other prefix uses slots 1 to 12 for the match officials. A slot outside this
                ' range leaves currlic as Nothing.
                Select Case lsttxt(1)
                    Case 1 : currlic = FeuilleEdite.secretaire
                    Case 2 : currlic = FeuilleEdite.chronometreur
                    Case 3 : currlic = FeuilleEdite.police
                    Case 4 : currlic = FeuilleEdite.speaker
                    Case 5 : currlic = FeuilleEdite.tuteur
                    Case 6 : currlic = FeuilleEdite.delegue
                    Case 7 : currlic = FeuilleEdite.suiveur
                    Case 8 : currlic = FeuilleEdite.arbitre1
                    Case 9 : currlic = FeuilleEdite.arbitre2
                    Case 10 : currlic = FeuilleEdite.accompagnateur
                    Case 11 : currlic = FeuilleEdite.accompagnateur_ea
                    Case 12 : currlic = FeuilleEdite.delegue_off
                End Select
        End Select
        ' The dialog opens only when a licence was found, and it receives both the licence and the
        ' button that was clicked.
        If Not IsNothing(currlic) Then
            Form_Blessure.licblesse = currlic
            Form_Blessure.Sender_Button = sender
            Form_Blessure.ShowDialog()
        End If
        ' The injury texts are refreshed whether or not the dialog was shown.
        Init_Text_Blessures()
    End Sub

End Class
