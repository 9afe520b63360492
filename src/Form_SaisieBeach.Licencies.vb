' Handles a licensee chosen for a player or official row of the R (rec) or V (vis) side of the
' beach match sheet, plus small helpers that find a control by name anywhere in the form and read,
' clear, enable, disable or tick it. Lic_selected decodes the row from the sender's name and
' ignores a re-pick of the licensee already in that slot. It then resolves or creates the licensee
' record and refuses it if trouve_lic_feuille places it elsewhere on the sheet. Otherwise it fills
' and unlocks the row's controls and writes the licensee into FeuilleEdite under a SyncLock, after
' which a ControleFeuille checks the new entry. Every control is reached through a name built as
' side_row_suffix, so the form's control names must follow that pattern.
Imports System.Xml.Serialization
Imports GItemCombo
Imports System.Printing
Imports System.Drawing.Printing
Imports Outils
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp
Imports PdfSharp.Pdf
Imports System.IO.Path
Imports SaisieFeuilleHand.feuille_htm
Imports SaisieFeuilleHand.FonctionsFeuille
Imports SaisieFeuilleHand.Data
Imports SaisieFeuilleHand.gestunion
Imports ZXing
Imports SaisieFeuilleHand.FonctionsDiverses
Imports System.Text.Encoding

Partial Public Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    'GESTION GLOBALE

    Private Sub Lic_selected(sender As Object, e As SelectLicArgs)
        ' The sender's name is expected as side_row, e.g. R_12: index 0 is the side letter and
        ' index 1 the 1-based row. Rows above NBJOUEURS are official rows, so with NBJOUEURS at
        ' 10, row 12 maps to official 2.
        Dim nomcontrole() As String = sender.Name.Split("_")

        Dim nomchamp As String
        Dim licencie() As String = {}
        Dim jou1 As selrivan.jou
        Dim Lign_referee As Boolean

        ' nomchamp is the sheet key passed to trouve_lic_feuille: J plus side plus row for
        ' players, e.g. JR_3, or O plus side plus official position, e.g. OV_2.
        If (CType(nomcontrole(1), Double) <= NBJOUEURS) Then
            nomchamp = "J" + nomcontrole(0) + "_" & nomcontrole(1)
        Else
            nomchamp = "O" + nomcontrole(0) + "_" & (CType(nomcontrole(1), Double) - NBJOUEURS)
        End If

        ' Re-selecting the licensee already stored in this slot is a no-op, so the row's fields
        ' and checks are not reset. The side's list is locked while the slot is read.
        If nomcontrole(0) = "R" Then
            If (CType(nomcontrole(1), Double) <= NBJOUEURS) Then
                SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                    jou1 = FeuilleEdite.joueurs_rec.listeJou(CType(nomcontrole(1), Double) - 1)
                    If Lic_Egale(e.licencie, jou1.lic) Then
                        Return
                    End If
                End SyncLock
            Else
                SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                    jou1 = FeuilleEdite.officiels_rec.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS - 1)
                    If Lic_Egale(e.licencie, jou1.lic) Then
                        Return
                    End If
                End SyncLock
            End If
        End If

        ' Same early exit for the V side, reading joueurs_vis or officiels_vis.
        If nomcontrole(0) = "V" Then
            If (CType(nomcontrole(1), Double) <= NBJOUEURS) Then
                SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                    jou1 = FeuilleEdite.joueurs_vis.listeJou(CType(nomcontrole(1), Double) - 1)
                    If Lic_Egale(e.licencie, jou1.lic) Then
                        Return
                    End If
                End SyncLock
            Else
                SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                    jou1 = FeuilleEdite.officiels_vis.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS - 1)
                    If Lic_Egale(e.licencie, jou1.lic) Then
                        Return
                    End If
                End SyncLock
            End If
        End If

        Dim nomcht As String
        Dim TrouveLic As selrivan.lic = Nothing
        ' A LIC_ID of zero or less means the selection did not come from the licensee list, so the
        ' typed licence number is used to look it up. Non-numeric text is blanked before the
        ' search.
        If e.licencie.LIC_ID <= 0 Then
            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_lic"
            e.licencie.NumLicence = Me.Controls.Find(nomcht, True)(0).Text
            If Not IsNumeric(e.licencie.NumLicence) Then
                e.licencie.NumLicence = ""
            End If

            TrouveLic = FonctionsFeuille.Data.listelicencie.chercheNUM(e.licencie.NumLicence)

            ' No match: the selection object itself becomes the licensee. It gets a fresh id from
            ' the list, its name in upper case, its first name in lower case and the licence box
            ' text as typed.
            If IsNothing(TrouveLic) Then
                TrouveLic = e.licencie
                TrouveLic.LIC_ID = FonctionsFeuille.Data.listelicencie.GenereID()

                nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_nom"
                TrouveLic.nom = Me.Controls.Find(nomcht, True)(0).Text.ToUpper
                nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_prenom"
                TrouveLic.prenom = Me.Controls.Find(nomcht, True)(0).Text.ToLower
                nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_lic"
                TrouveLic.NumLicence = Me.Controls.Find(nomcht, True)(0).Text

                ' Licence numbers are capped at 13 characters, and the box is rewritten so the
                ' form shows the stored value.
                If TrouveLic.NumLicence.Length > 13 Then
                    TrouveLic.NumLicence = Me.Controls.Find(nomcht, True)(0).Text.Substring(0, 13)
                    Me.Controls.Find(nomcht, True)(0).Text = TrouveLic.NumLicence

                End If
            End If
        Else
            ' A positive LIC_ID means the selection is already a known licensee and is used as is.
            TrouveLic = e.licencie
        End If


        If (CType(nomcontrole(1), Double) <= NBJOUEURS) Then
            nomchamp = "J" + nomcontrole(0) + "_" & nomcontrole(1)
        Else
            nomchamp = "O" + nomcontrole(0) + "_" & (CType(nomcontrole(1), Double) - NBJOUEURS)
        End If


        ' trouve_lic_feuille gives the sheet keys where this licensee already appears; only the
        ' count and the first key are examined below.
        licencie = trouve_lic_feuille(TrouveLic, nomchamp, Nothing)

        ' Lign_referee is true when the target and the first existing key are official slots with
        ' the same two-letter prefix, one position above NBOFFICIELS and the other not. For
        ' example, OR_1 against OR_5 with NBOFFICIELS at 4 gives true. Substring(3) parses the
        ' number after the prefix and underscore, and any parse error leaves it False.
        Lign_referee = False
        If licencie.Count >= 1 Then

            If nomchamp.Substring(0, 1) = "O" Then
                Try
                    Lign_referee = (nomchamp.Substring(0, 2) = licencie(0).Substring(0, 2)) And Not ((CType(nomchamp.Substring(3), Integer) > Me.NBOFFICIELS) = (CType(licencie(0).Substring(3), Integer) > Me.NBOFFICIELS))
                Catch ex As Exception
                End Try
            End If

            ' The licensee is refused unless Lign_referee holds or there is exactly one existing
            ' key and one of two cases applies: the target is OR_1 or OV_1, or the target is a J
            ' slot and the key is OR_1 or OV_1. For example, target JR_4 with the single key OR_1
            ' is accepted, while two existing keys are refused. A refusal names the first key and
            ' clears the row through delete_licRV.
            If Not Lign_referee AndAlso ((licencie.Count = 1 And nomchamp <> "OR_1" And nomchamp <> "OV_1") Or licencie.Count > 1) AndAlso (Not (nomchamp.Substring(0, 1) = "J" And (licencie(0) = "OR_1" Or licencie(0) = "OV_1")) Or licencie.Count > 1) Then
                nomchamp = licencie(0)
                MsgBox("Le licencié est déjà présent sur la feuille en tant que " & nomchamp)
                delete_licRV(sender, e)
                Return
            End If

        End If

        ' With at least one name part known, the names are shown and the delete button is enabled,
        ' even when the full set-up below is skipped.
        If TrouveLic.nom <> "" Or TrouveLic.prenom <> "" Then
            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_nom"
            Me.Controls.Find(nomcht, True)(0).Text = TrouveLic.nom.ToUpper

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_prenom"
            Me.Controls.Find(nomcht, True)(0).Text = TrouveLic.prenom.ToLower

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_buttondel"
            Libere_Champ(nomcht)
        End If


        ' The full row set-up needs both name and first name. The name, first name and licence
        ' boxes are locked when the licensee has a positive id and left editable otherwise.
        If Not (TrouveLic.nom = "" Or TrouveLic.prenom = "") Then
            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_nom"
            Me.Controls.Find(nomcht, True)(0).Text = TrouveLic.nom.ToUpper
            If TrouveLic.LIC_ID > 0 Then
                Bloque_Champ(nomcht)
            Else
                Libere_Champ(nomcht)
            End If

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_prenom"
            Me.Controls.Find(nomcht, True)(0).Text = TrouveLic.prenom.ToLower
            If TrouveLic.LIC_ID > 0 Then
                Bloque_Champ(nomcht)
            Else
                Libere_Champ(nomcht)
            End If

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_lic"
            Me.Controls.Find(nomcht, True)(0).Text = TrouveLic.NumLicence
            If TrouveLic.LIC_ID > 0 Then
                Bloque_Champ(nomcht)
            Else
                Libere_Champ(nomcht)
            End If

            ' AffTypeLic supplies the displayed licence type. The statistics boxes that follow, in
            ' three numbered groups, and the other per-row controls named below are enabled for
            ' entry.
            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_typlic"
            Me.Controls.Find(nomcht, True)(0).Text = TrouveLic.AffTypeLic()

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_NUM"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_BUTS"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_6m"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_dbl"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_tirs"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_arret"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_BUTS2"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_6m2"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_dbl2"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_tirs2"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_arret2"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_BUTS3"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_6m3"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_dbl3"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_tirs3"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_arret3"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_ButtonBlessure"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_exp"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_2mn1"
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_2mn2"
            Libere_Champ(nomcht)

            ' The dis and disR boxes are reset through Raz_ChampCheckBox before being enabled, so
            ' ticks left in the row are cleared for the new licensee.
            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_dis"
            Raz_ChampCheckBox(nomcht)
            Libere_Champ(nomcht)

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_disR"
            Raz_ChampCheckBox(nomcht)
            Libere_Champ(nomcht)

            ' The lnp box is ticked and enabled, and LNP is also set on the licensee object
            ' itself, which is the object stored into the sheet below.
            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_lnp"
            Set_ChampCheckBox(nomcht)

            TrouveLic.LNP = True

            nomcht = nomcontrole(0) & "_" & nomcontrole(1) & "_buttondel"
            Libere_Champ(nomcht)

            Dim ctr As ControleFeuille

            ' The licensee is written into FeuilleEdite under a lock on the side's list. When the
            ' row lies beyond the list, ReDim Preserve enlarges it with the upper bound set to the
            ' row number. A new jou is then placed at the zero-based index, so row 3 goes to index
            ' 2.
            If nomcontrole(0) = "R" Then
                SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                    If (CType(nomcontrole(1), Double) <= NBJOUEURS) Then
                        If (CType(nomcontrole(1), Double) > FeuilleEdite.joueurs_rec.listeJou.Count) Then
                            ReDim Preserve FeuilleEdite.joueurs_rec.listeJou(nomcontrole(1))
                            FeuilleEdite.joueurs_rec.listeJou(CType(nomcontrole(1), Double) - 1) = New selrivan.jou
                        End If

                        With FeuilleEdite.joueurs_rec.listeJou(CType(nomcontrole(1), Double) - 1)
                            .lic = New selrivan.lic
                            .lic = TrouveLic


                            ' If the side has no captain yet (IndexCapt below zero), this row's
                            ' _exp box is ticked through Check_Champ, which also calls
                            ' Chgt_Capitaine as a click would.
                            If FeuilleEdite.joueurs_rec.IndexCapt < 0 Then
                                nomchamp = nomcontrole(0) & "_" & nomcontrole(1) & "_exp"
                                Check_Champ(nomchamp)
                            End If
                            ' A fresh ControleFeuille checks the stored player against the side's
                            ' conclusion team and its player list, then MsgBoxAnomalies reports
                            ' what it found.
                            ctr = New ControleFeuille(FeuilleEdite)
                            ctr.controle_joueur(FeuilleEdite.joueurs_rec.listeJou(CType(nomcontrole(1), Double) - 1), FeuilleEdite.conclusion.EqRec, FeuilleEdite.joueurs_rec)
                            ctr.MsgBoxAnomalies()

                        End With
                    Else
                        ' Official rows come after the players. The list index is row minus
                        ' NBJOUEURS minus 1, and pos keeps the 1-based official position, e.g. row
                        ' 12 with NBJOUEURS at 10 gives index 1 and pos 2.
                        If CType(nomcontrole(1), Double) - NBJOUEURS > FeuilleEdite.officiels_rec.listeJou.Count Then
                            ReDim Preserve FeuilleEdite.officiels_rec.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS)
                            FeuilleEdite.officiels_rec.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS - 1) = New selrivan.jou
                        End If

                        With FeuilleEdite.officiels_rec.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS - 1)
                            .lic = New selrivan.lic
                            .lic = TrouveLic
                            .pos = CType(nomcontrole(1), Double) - NBJOUEURS


                            ' Without a responsible official (IndexResp below zero), the row's
                            ' _exp box is ticked the same way.
                            If FeuilleEdite.officiels_rec.IndexResp() < 0 Then
                                nomchamp = nomcontrole(0) & "_" & nomcontrole(1) & "_exp"
                                Check_Champ(nomchamp)
                            End If
                            ctr = New ControleFeuille(FeuilleEdite)
                            ctr.controle_officiel(FeuilleEdite.officiels_rec.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS - 1), FeuilleEdite.conclusion.EqRec)
                            ctr.MsgBoxAnomalies()

                        End With


                    End If

                End SyncLock
            Else
                ' The V branch repeats the same steps with joueurs_vis, officiels_vis and EqVis.
                ' The lock held here is the one on joueurs_vis.listeJou, for both players and
                ' officials.
                SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                    If (CType(nomcontrole(1), Double) <= NBJOUEURS) Then
                        If (CType(nomcontrole(1), Double) > FeuilleEdite.joueurs_vis.listeJou.Count) Then
                            ReDim Preserve FeuilleEdite.joueurs_vis.listeJou(nomcontrole(1))
                            FeuilleEdite.joueurs_vis.listeJou(CType(nomcontrole(1), Double) - 1) = New selrivan.jou
                        End If

                        With FeuilleEdite.joueurs_vis.listeJou(CType(nomcontrole(1), Double) - 1)
                            .lic = New selrivan.lic
                            .lic = TrouveLic


                            If FeuilleEdite.joueurs_vis.IndexCapt < 0 Then
                                nomchamp = nomcontrole(0) & "_" & nomcontrole(1) & "_exp"
                                Check_Champ(nomchamp)
                            End If
                            ctr = New ControleFeuille(FeuilleEdite)
                            ctr.controle_joueur(FeuilleEdite.joueurs_vis.listeJou(CType(nomcontrole(1), Double) - 1), FeuilleEdite.conclusion.EqVis, FeuilleEdite.joueurs_vis)
                            ctr.MsgBoxAnomalies()

                        End With
                    Else
                        If CType(nomcontrole(1), Double) - NBJOUEURS > FeuilleEdite.officiels_vis.listeJou.Count Then
                            ReDim Preserve FeuilleEdite.officiels_vis.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS)
                            FeuilleEdite.officiels_vis.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS - 1) = New selrivan.jou
                        End If

                        With FeuilleEdite.officiels_vis.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS - 1)
                            .lic = New selrivan.lic
                            .lic = TrouveLic
                            .pos = CType(nomcontrole(1), Double) - NBJOUEURS


                            If FeuilleEdite.officiels_vis.IndexResp() < 0 Then
                                nomchamp = nomcontrole(0) & "_" & nomcontrole(1) & "_exp"
                                Check_Champ(nomchamp)
                            End If
                            ctr = New ControleFeuille(FeuilleEdite)
                            ctr.controle_officiel(FeuilleEdite.officiels_vis.listeJou(CType(nomcontrole(1), Double) - NBJOUEURS - 1), FeuilleEdite.conclusion.EqVis)
                            ctr.MsgBoxAnomalies()

                        End With
                    End If
                End SyncLock
            End If
        End If

    End Sub

    ''' <summary>
    ''' Controls.Find searches nested containers and returns an empty array when nothing matches, so
    ''' the Count test decides the result. A missing control reads as an empty string.
    ''' </summary>
    Public Function Lit_ChampTexte(nomchamp As String) As String
        If IsArray(Me.Controls.Find(nomchamp, True)) Then
            Dim ListeChamp() As Control = Me.Controls.Find(nomchamp, True)
            If ListeChamp.Count > 0 Then
                Return ListeChamp(0).Text
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Enables the first matching control and empties its text, and does nothing if no control has
    ''' that name.
    ''' </summary>
    Public Sub Raz_ChampTexte(nomchamp As String)

        If IsArray(Me.Controls.Find(nomchamp, True)) Then
            Dim ListeChamp() As Control = Me.Controls.Find(nomchamp, True)
            If ListeChamp.Count > 0 Then
                ListeChamp(0).Enabled = True
                ListeChamp(0).Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the first control with that name. A control whose name contains indkil or indfct
    ''' after its first character stays enabled only while SaisieFraisOk allows entry. Otherwise it
    ''' is disabled and shown in cyan.
    ''' </summary>
    Public Sub Libere_Champ(nomchamp As String)

        If IsArray(Me.Controls.Find(nomchamp, True)) Then
            Dim ListeChamp() As Control = Me.Controls.Find(nomchamp, True)


            If ListeChamp.Count > 0 Then
                If ListeChamp(0).Name.IndexOf("indkil") > 0 Or ListeChamp(0).Name.IndexOf("indfct") > 0 Then
                    If FeuilleEdite.conclusion.champ.SaisieFraisOk() Then
                        ListeChamp(0).Enabled = True
                    Else
                        ListeChamp(0).Enabled = False
                        ListeChamp(0).BackColor = System.Drawing.Color.Cyan
                    End If
                Else
                    ListeChamp(0).Enabled = True
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Ticks the named box and calls Chgt_Capitaine directly with empty EventArgs, so the captain
    ''' handling runs even when the box was already ticked. The control must be a CheckBox, or the
    ''' cast fails.
    ''' </summary>
    Public Sub Check_Champ(nomchamp As String)
        If IsArray(Me.Controls.Find(nomchamp, True)) Then
            Dim ListeChamp() As Control = Me.Controls.Find(nomchamp, True)
            Dim args = New EventArgs()
            If ListeChamp.Count > 0 Then
                CType(ListeChamp(0), CheckBox).Checked = True
                Chgt_Capitaine(CType(ListeChamp(0), CheckBox), args)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables and ticks the named CheckBox without calling Chgt_Capitaine.
    ''' </summary>
    Public Sub Set_ChampCheckBox(nomchamp As String)
        If IsArray(Me.Controls.Find(nomchamp, True)) Then
            Dim ListeChamp() As Control = Me.Controls.Find(nomchamp, True)
            If ListeChamp.Count > 0 Then
                ListeChamp(0).Enabled = True
                CType(ListeChamp(0), CheckBox).Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Disables the first control with that name; Libere_Champ enables it again.
    ''' </summary>
    Public Sub Bloque_Champ(nomchamp As String)

        If IsArray(Me.Controls.Find(nomchamp, True)) Then
            Dim ListeChamp() As Control = Me.Controls.Find(nomchamp, True)
            If ListeChamp.Count > 0 Then
                ListeChamp(0).Enabled = False
            End If
        End If

    End Sub


End Class
