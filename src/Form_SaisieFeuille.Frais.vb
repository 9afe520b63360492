' Handles two kinds of control events on the sheet-entry form. Edits to a row's mileage box
' validate the entry, refresh the row total and update the matching fee record of FeuilleEdite.
' Clicks on an injury button look up the licence of the person on that row and open Form_Blessure
' for it. Both handlers split the sender's Name on underscores and use the second part as the row
' number that selects the person, so control names and the Select cases must agree. The fee
' handler expects boxes named prefix_row_indkil, prefix_row_indfct and prefix_row_indtot to exist
' for each row.
Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only rows 2 to 9 have fee records in the Select blocks. Any other row updates only the
    ''' displayed total.
    ''' </summary>
    Private Sub chgt_indkil(sender As Object, e As EventArgs)
        Dim ind As String()
        Dim key_ind As String
        Dim key_fct As String
        Dim key_tot As String
        ' The names of the row's three boxes are rebuilt from the prefix and row parts alone, so
        ' the third part of the sender's own name plays no role.
        ind = sender.Name.Split("_")
        key_ind = ind(0) & "_" & ind(1) & "_indkil"
        key_fct = ind(0) & "_" & ind(1) & "_indfct"
        key_tot = ind(0) & "_" & ind(1) & "_indtot"
        ' Dots become commas before the numeric check, so "12.5" is kept as "12,5". IsNumeric,
        ' CSng and CDbl then parse it under the current culture.
        sender.text = Replace(sender.text, ".", ",")
        ' Empty text passes and is handled below as a cleared entry. Any other non-numeric text is
        ' wiped, and the handler stops without touching the total or the record.
        If (Not IsNumeric(sender.text) And sender.text <> "") Then
            sender.text = ""
            MsgBox("L'indemnité kilométrique doit être numérique")
            Exit Sub
        End If
        Dim ind_km As Single
        ind_km = 0
        ' Controls.Find(...)(0) throws if the row has no such box. For example, a mileage of 12,5
        ' beside 30 in the other box gives 42.5, shown with two decimals and the euro sign.
        If Controls.Find(key_ind, True)(0).Text <> "" Then
            ind_km = CSng(Controls.Find(key_ind, True)(0).Text)
        End If
        If Controls.Find(key_fct, True)(0).Text <> "" Then
            ind_km = ind_km + CSng(Controls.Find(key_fct, True)(0).Text)
        End If
        ' The total stays shown while either box holds a non-zero amount or the sender has text.
        ' The row is cleared only when the sum is zero and the sender is empty.
        If ind_km <> 0 Or sender.Text <> "" Then
            Controls.Find(key_tot, True)(0).Text = Format(ind_km, "###.00 € ")
            ' A cleared mileage beside an allowance still shown clears only the mileage of the line.
            If sender.text = "" Then
                Select Case ind(1)
                    Case 2
                        FeuilleEdite.frais_secretaire.Indkil = 0
                    Case 3
                        FeuilleEdite.frais_chronometreur.Indkil = 0
                    Case 4
                        FeuilleEdite.frais_tuteur.Indkil = 0
                    Case 8
                        FeuilleEdite.frais_delegue.Indkil = 0
                    Case 7
                        FeuilleEdite.frais_suiv.Indkil = 0
                    Case 5
                        FeuilleEdite.frais_arb1.Indkil = 0
                    Case 6
                        FeuilleEdite.frais_arb2.Indkil = 0
                    Case 9
                        FeuilleEdite.frais_delegue_off.Indkil = 0
                End Select
            End If
        Else
            ' Because sender is emptied here, the final block skips this row, so the record stays
            ' as Raz left it.
            Controls.Find(key_tot, True)(0).Text = ""
            sender.text = ""
            Select Case ind(1)
                Case 2
                    FeuilleEdite.frais_secretaire.Raz()
                Case 3
                    FeuilleEdite.frais_chronometreur.Raz()
                Case 4
                    FeuilleEdite.frais_tuteur.Raz()
                Case 8
                    FeuilleEdite.frais_delegue.Raz()
                Case 7
                    FeuilleEdite.frais_suiv.Raz()
                Case 5
                    FeuilleEdite.frais_arb1.Raz()
                Case 6
                    FeuilleEdite.frais_arb2.Raz()
                Case 9
                    FeuilleEdite.frais_delegue_off.Raz()
            End Select
        End If
        ' Each row number fixes the person's licence and the index_frais stored with the amount,
        ' and saisi flags the record as entered. These are written on every edit, so a record
        ' reset earlier is filled again.
        If sender.text <> "" Then
            Select Case ind(1)
                Case 2
                    FeuilleEdite.frais_secretaire.lic = FeuilleEdite.secretaire
                    FeuilleEdite.frais_secretaire.index_frais = 4
                    FeuilleEdite.frais_secretaire.Indkil = CDbl(sender.text)
                    FeuilleEdite.frais_secretaire.saisi = True
                Case 3
                    FeuilleEdite.frais_chronometreur.lic = FeuilleEdite.chronometreur
                    FeuilleEdite.frais_chronometreur.index_frais = 5
                    FeuilleEdite.frais_chronometreur.Indkil = CDbl(sender.text)
                    FeuilleEdite.frais_chronometreur.saisi = True
                Case 4
                    FeuilleEdite.frais_tuteur.lic = FeuilleEdite.tuteur
                    FeuilleEdite.frais_tuteur.index_frais = 6
                    FeuilleEdite.frais_tuteur.Indkil = CDbl(sender.text)
                    FeuilleEdite.frais_tuteur.saisi = True
                Case 8
                    FeuilleEdite.frais_delegue.lic = FeuilleEdite.delegue
                    FeuilleEdite.frais_delegue.index_frais = 3
                    FeuilleEdite.frais_delegue.Indkil = CDbl(sender.text)
                    FeuilleEdite.frais_delegue.saisi = True
                Case 7
                    FeuilleEdite.frais_suiv.lic = FeuilleEdite.suiveur
                    FeuilleEdite.frais_suiv.index_frais = 7
                    FeuilleEdite.frais_suiv.Indkil = CDbl(sender.text)
                    FeuilleEdite.frais_suiv.saisi = True
                Case 5
                    FeuilleEdite.frais_arb1.lic = FeuilleEdite.arbitre1
                    FeuilleEdite.frais_arb1.index_frais = 1
                    FeuilleEdite.frais_arb1.Indkil = CDbl(sender.text)
                    FeuilleEdite.frais_arb1.saisi = True
                Case 6
                    FeuilleEdite.frais_arb2.lic = FeuilleEdite.arbitre2
                    FeuilleEdite.frais_arb2.index_frais = 2
                    FeuilleEdite.frais_arb2.Indkil = CDbl(sender.text)
                    FeuilleEdite.frais_arb2.saisi = True
                Case 9
                    FeuilleEdite.frais_delegue_off.lic = FeuilleEdite.delegue_off
                    FeuilleEdite.frais_delegue_off.index_frais = 10
                    FeuilleEdite.frais_delegue_off.Indkil = CDbl(sender.text)
                    FeuilleEdite.frais_delegue_off.saisi = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' The name's first part chooses the home list ("R"), the visiting list ("V") or the staff
    ''' rows, and the second part gives the row.
    ''' </summary>
    Private Sub blessure_click(sender As Object, e As EventArgs)
        Dim ind As String()
        Dim licence As selrivan.lic = Nothing
        ind = sender.Name.Split("_")
        Select Case ind(0)
            Case "R"
                ' Rows above NBJOUEURS continue into the officials list. With NBJOUEURS at 12, for
                ' instance, "R_14" reads officiels_rec.listeJou(1).
                If CDbl(ind(1)) <= NBJOUEURS Then
                    licence = FeuilleEdite.joueurs_rec.listeJou(CDbl(ind(1)) - 1).lic
                Else
                    licence = FeuilleEdite.officiels_rec.listeJou(CDbl(ind(1)) - NBJOUEURS - 1).lic
                End If

            Case "V"
                If CDbl(ind(1)) <= NBJOUEURS Then
                    licence = FeuilleEdite.joueurs_vis.listeJou(CDbl(ind(1)) - 1).lic
                Else
                    licence = FeuilleEdite.officiels_vis.listeJou(CDbl(ind(1)) - NBJOUEURS - 1).lic
                End If

            Case Else
                ' Staff rows here also cover 1 and 10, which have no fee record in chgt_indkil.
                Select Case ind(1)
                    Case 2
                        licence = FeuilleEdite.secretaire
                    Case 3
                        licence = FeuilleEdite.chronometreur
                    Case 1
                        licence = FeuilleEdite.police
                    Case 10
                        licence = FeuilleEdite.speaker
                    Case 4
                        licence = FeuilleEdite.tuteur
                    Case 8
                        licence = FeuilleEdite.delegue
                    Case 7
                        licence = FeuilleEdite.suiveur
                    Case 5
                        licence = FeuilleEdite.arbitre1
                    Case 6
                        licence = FeuilleEdite.arbitre2
                    Case 9
                        licence = FeuilleEdite.delegue_off
                End Select
        End Select
        ' A row matching no case leaves licence as Nothing, and no dialog opens.
        If Not IsNothing(licence) Then
            Form_Blessure.licblesse = licence
            Form_Blessure.Sender_Button = sender
            Form_Blessure.ShowDialog()
        End If
        ' This runs whether or not the dialog opened, so the injury texts are refreshed after
        ' every click.
        Init_Text_Blessures()

    End Sub


End Class
