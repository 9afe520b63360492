' Handles the choice of a licence holder from a search list for one row of the match sheet. The
' sender's name gives the side (R or V) and a row number, and rows above NBJOUEURS are treated as
' officials. The handler does nothing if the licence is unchanged, otherwise it finds or builds
' the licence record and rejects it if trouve_lic_feuille already places it elsewhere. It then
' fills the row's controls, writes the record into FeuilleEdite's lists under a lock and runs
' ControleFeuille checks. The helper subs below find a control by name through Controls.Find and
' read, clear, enable, disable or tick the first match, ignoring names that match nothing.
Imports System.Xml.XPath
Imports Newtonsoft.Json


Partial Public Class Form_SaisieFeuille
    Inherits Form

#Region "Gestion des licenciés"

    ''' <summary>
    ''' Runs in three stages that must stay in this order: an early exit when nothing changed, then
    ''' duplicate rejection through delete_licRV, then the UI and data update. The sender is
    ''' late-bound, so its Name is read without a cast.
    ''' </summary>
    Private Sub Lic_selected(ByVal sender As Object, ByVal e As SelectLicArgs)

        ' cette sub traite le choix d'un licencie dans la liste de recherche
        Dim j As selrivan.jou

        Dim licChoisi As selrivan.lic = Nothing

        Dim nomchamp As String

        Dim nomcontrole() As String
        Dim Trouve() As String


        ' Starts empty so that Trouve.Count is defined even before trouve_lic_feuille fills it.
        Trouve = {}

        ' Names such as "R_3" split into the side letter and the row number, and the row's other
        ' controls are then found as side_row_suffix, for instance "R_3_nom".
        nomcontrole = sender.Name.Split("_")
        ' Rows up to NBJOUEURS are players ("JR_3"), and higher rows are renumbered from 1 as
        ' officials; with NBJOUEURS at 16, for instance, "V_18" becomes "OV_2".
        If CDbl(nomcontrole(1)) <= NBJOUEURS Then
            nomchamp = "J" + nomcontrole(0) + "_" + nomcontrole(1)
        Else
            nomchamp = "O" + nomcontrole(0) + "_" + CStr(CDbl(nomcontrole(1)) - NBJOUEURS)
        End If

        'on verifie qu'il n'y a aucune modif sur le licencié existant
        If nomcontrole(0) = "R" Then
            ' Player row n is stored at index n-1, and official row n at index n-NBJOUEURS-1; if
            ' Lic_Egale finds the stored licence equal to the chosen one, the handler returns
            ' before any lookup, message or control change.
            If CDbl(nomcontrole(1)) <= NBJOUEURS Then
                'cas de modif d'un joueur
                SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                    j = FeuilleEdite.joueurs_rec.listeJou(CDbl(nomcontrole(1)) - 1)
                    If Lic_Egale(e.licencie, j.lic) Then
                        Exit Sub
                    End If
                End SyncLock
            Else
                'cas de modif d'un officiel
                SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                    j = FeuilleEdite.officiels_rec.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1)
                    If Lic_Egale(e.licencie, j.lic) Then
                        Exit Sub
                    End If
                End SyncLock
            End If
        End If
        ' Same check for the visitor side, using the visitor lists.
        If nomcontrole(0) = "V" Then
            If CDbl(nomcontrole(1)) <= NBJOUEURS Then
                'cas de modif d'un joueur
                SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                    j = FeuilleEdite.joueurs_vis.listeJou(CDbl(nomcontrole(1)) - 1)
                    If Lic_Egale(e.licencie, j.lic) Then
                        Exit Sub
                    End If
                End SyncLock
            Else
                'cas de modif d'un officiel
                SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                    j = FeuilleEdite.officiels_vis.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1)
                    If Lic_Egale(e.licencie, j.lic) Then
                        Exit Sub
                    End If
                End SyncLock
            End If
        End If

        'si c'est un nouveau licencié on vérifie qu'il n'existe pas déjà dans la liste
        If e.licencie.LIC_ID <= 0 Then
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_lic"
            e.licencie.NumLicence = Controls.Find(nomchamp, True)(0).Text
            ' Non-numeric text is blanked before the lookup by number.
            If Not IsNumeric(e.licencie.NumLicence) Then
                e.licencie.NumLicence = ""
            End If

            ' If a record with this number already exists, it replaces the event's record, so the
            ' row points at the shared existing record.
            licChoisi = Data.listelicencie.chercheNUM(e.licencie.NumLicence)

            ' No match: the event's record is kept and given a fresh ID from GenereID, so LIC_ID
            ' is positive from here on and the name fields are locked further down.
            If IsNothing(licChoisi) Then
                licChoisi = e.licencie
                licChoisi.LIC_ID = Data.listelicencie.GenereID
                nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_nom"
                ' Names are normalised as they are stored: surname upper case, first name lower
                ' case.
                licChoisi.nom = Controls.Find(nomchamp, True)(0).Text.ToUpper
                nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_prenom"
                licChoisi.prenom = Controls.Find(nomchamp, True)(0).Text.ToLower
                nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_lic"
                licChoisi.NumLicence = Controls.Find(nomchamp, True)(0).Text
                ' The number is cut to 13 characters, and the box is rewritten so it shows the
                ' kept value; a 15-character entry keeps only its first 13.
                If licChoisi.NumLicence.Length > 13 Then
                    licChoisi.NumLicence = Controls.Find(nomchamp, True)(0).Text.Substring(0, 13)
                    Controls.Find(nomchamp, True)(0).Text = licChoisi.NumLicence
                End If
            End If
        Else
            'cas où le licencié est partiel
            licChoisi = e.licencie
        End If

        ' Rebuilds the slot name computed at the top, because nomchamp has since been reused for
        ' control names.
        If CDbl(nomcontrole(1)) <= NBJOUEURS Then
            nomchamp = "J" + nomcontrole(0) + "_" + nomcontrole(1)
        Else
            nomchamp = "O" + nomcontrole(0) + "_" + CStr(CDbl(nomcontrole(1)) - NBJOUEURS)
        End If

        ' Trouve receives the slot names that trouve_lic_feuille reports for this licence, given
        ' the current slot.
        Trouve = trouve_lic_feuille(licChoisi, nomchamp, Nothing)


        ' Ajout du test où on a OR et OR_1 d'utiliser la même licence
        Dim skip_test As Boolean = False

        'Le test de lic en double ne fonctionne pas bien.
        'D'abord, quand elle est déjà là comme OR et OR_1 on ne peut plus la modifier par J1_1 
        'ensuite quand on essaie de changer une lic d'officiel, on change en fait un joueur.
        
        If Trouve.Count >= 1 Then
            ' Only for an official slot: the duplicate check is skipped when the first match is on
            ' the same side prefix (e.g. "OR") and exactly one of the two numbers after "OR_" is
            ' above NBOFFICIELS; with NBOFFICIELS at 4, "OR_2" against "OR_5" skips. Any
            ' conversion error is swallowed and leaves skip_test False.
            If nomchamp.Substring(0, 1) = "O" Then
                Try
                    skip_test = nomchamp.Substring(0, 2) = Trouve(0).Substring(0, 2) And
                    (CInt(nomchamp.Substring(3)) > NBOFFICIELS) <> (CInt(Trouve(0).Substring(3)) > NBOFFICIELS)
                Catch ex As Exception
                End Try
            End If

            If skip_test = False Then
                ' And binds tighter than Or, so this reads (one match and slot not OR_1/OV_1) or
                ' more than one match; a single match is therefore accepted when the current slot
                ' is OR_1 or OV_1.
                If Trouve.Count = 1 And nomchamp <> "OR_1" And nomchamp <> "OV_1" Or Trouve.Count > 1 Then
                    ' A player slot whose only match is OR_1 or OV_1 is also accepted; more than
                    ' one match is always rejected, and the row is then emptied through
                    ' delete_licRV before leaving.
                    If Not (nomchamp.Substring(0, 1) = "J" And (Trouve(0) = "OR_1" Or Trouve(0) = "OV_1")) Or Trouve.Count > 1 Then
                        MsgBox("Le licencié est déjà présent sur la feuille en tant que " + Trouve(0))
                        delete_licRV(sender, e)
                        Exit Sub
                    End If
                End If
            End If

        End If

        ' If either part of the name is known, both names are shown and the delete button is
        ' enabled, even for a partial record.
        If licChoisi.nom <> "" Or licChoisi.prenom <> "" Then
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_nom"
            Controls.Find(nomchamp, True)(0).Text = licChoisi.nom.ToUpper
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_prenom"
            Controls.Find(nomchamp, True)(0).Text = licChoisi.prenom.ToLower
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_buttondel"
            Libere_Champ(nomchamp)
        End If

        ' The full row is filled only when both names are present. The identity boxes are locked
        ' for a record with a positive ID and left editable otherwise, so after a fresh GenereID
        ' they are locked too.
        If Not (licChoisi.nom = "" Or licChoisi.prenom = "") Then
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_nom"
            Controls.Find(nomchamp, True)(0).Text = licChoisi.nom.ToUpper
            If licChoisi.LIC_ID > 0 Then
                Bloque_Champ(nomchamp)
            Else
                Libere_Champ(nomchamp)
            End If
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_prenom"
            Controls.Find(nomchamp, True)(0).Text = licChoisi.prenom.ToLower
            If licChoisi.LIC_ID > 0 Then
                Bloque_Champ(nomchamp)
            Else
                Libere_Champ(nomchamp)
            End If
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_lic"
            Controls.Find(nomchamp, True)(0).Text = licChoisi.NumLicence
            If licChoisi.LIC_ID > 0 Then
                Bloque_Champ(nomchamp)
            Else
                Libere_Champ(nomchamp)
            End If
            ' The licence type box only displays AffTypeLic; it is neither locked nor released
            ' here.
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_typlic"
            Controls.Find(nomchamp, True)(0).Text = licChoisi.AffTypeLic
            ' Enables the number, goals, 7m, shots, saves, warning, injury, _exp and three _2mn
            ' inputs, so that statistics can be typed for the row.
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_NUM"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_BUTS"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_7m"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_tirs"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_arret"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_avt"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_ButtonBlessure"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_exp"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_2mn1"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_2mn2"
            Libere_Champ(nomchamp)
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_2mn3"
            Libere_Champ(nomchamp)
            ' The _dis checkbox is reset through Raz_ChampCheckBox before being enabled, so a tick
            ' left from an earlier occupant of the row is not kept.
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_dis"
            Raz_ChampCheckBox(nomchamp)
            Libere_Champ(nomchamp)
            'on coche qu'on a une lic non paye
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_lnp"
            ' The _lnp box is ticked on screen and the LNP flag is set on the record together, so
            ' screen and data agree.
            Set_ChampCheckBox(nomchamp)
            licChoisi.LNP = True
            nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_buttondel"
            Libere_Champ(nomchamp)

            ' Any side other than "R" goes to the visitor branch below. Each branch locks the
            ' players list's SyncRoot of its side, officials included.
            If nomcontrole(0) = "R" Then
                'met à jour le score et les 2mn si besoin (c'est un joueur)
                'en meme tps que l'objet
                SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                    If CDbl(nomcontrole(1)) <= NBJOUEURS Then
                        ' Player row n beyond the current array is handled by growing the array
                        ' with ReDim Preserve so that index n-1 exists, and a new entry is placed
                        ' there before it is used.
                        If CDbl(nomcontrole(1)) > FeuilleEdite.joueurs_rec.listeJou.Count Then
                            'il faut redimensionner le tableau
                            ReDim Preserve FeuilleEdite.joueurs_rec.listeJou(CInt(nomcontrole(1)))
                            FeuilleEdite.joueurs_rec.listeJou(CDbl(nomcontrole(1)) - 1) = New selrivan.jou
                        End If
                        With FeuilleEdite.joueurs_rec.listeJou(CDbl(nomcontrole(1)) - 1)
                            'on modifie le joueur en place
                            .lic = New selrivan.lic
                            ' The sheet entry holds the same lic object as licChoisi, so the LNP flag
                            ' set above is carried with it.
                            .lic = licChoisi
                            ' When IndexCapt is negative, the row's _exp box is ticked through
                            ' Check_Champ, which also runs Chgt_Capitaine for that row.
                            If FeuilleEdite.joueurs_rec.IndexCapt < 0 Then
                                nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_exp"
                                Check_Champ(nomchamp)
                            End If

                            ' After the store, controle_joueur checks the stored entry against the
                            ' home team and the home players list, and MsgBoxAnomalies reports the
                            ' result.
                            Dim ctrl As New ControleFeuille(FeuilleEdite)
                            ctrl.controle_joueur(FeuilleEdite.joueurs_rec.listeJou(CDbl(nomcontrole(1)) - 1), FeuilleEdite.conclusion.EqRec, FeuilleEdite.joueurs_rec)
                            ctrl.MsgBoxAnomalies()
                        End With
                    Else
                        ' Official row n maps to array position n-NBJOUEURS, so the array is grown
                        ' when that position is past its end.
                        If CDbl(nomcontrole(1)) - NBJOUEURS > FeuilleEdite.officiels_rec.listeJou.Count Then
                            'il faut redimensionner le tableau
                            ReDim Preserve FeuilleEdite.officiels_rec.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS)
                            FeuilleEdite.officiels_rec.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1) = New selrivan.jou
                        End If
                        With FeuilleEdite.officiels_rec.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1)
                            'on modifie le joueur en place
                            .lic = New selrivan.lic
                            .lic = licChoisi
                            ' Stores the 1-based official position; with NBJOUEURS at 16, row 18
                            ' gets pos 2.
                            .pos = CDbl(nomcontrole(1)) - NBJOUEURS
                            ' Same rule as for players, driven by IndexResp on the officials list.
                            If FeuilleEdite.officiels_rec.IndexResp < 0 Then
                                nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_exp"
                                Check_Champ(nomchamp)
                            End If

                            Dim ctrl As New ControleFeuille(FeuilleEdite)
                            ctrl.controle_officiel(FeuilleEdite.officiels_rec.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1), FeuilleEdite.conclusion.EqRec)
                            ctrl.MsgBoxAnomalies()
                            ' Officials also get controle_honorabilite on their licence, after the
                            ' anomaly report.
                            ctrl.controle_honorabilite(FeuilleEdite.officiels_rec.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1).lic)
                        End With
                    End If
                End SyncLock

                'cas visiteur
            Else
                ' Visitor branch: same steps as the home side, using the visitor lists and EqVis.
                SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                    If CDbl(nomcontrole(1)) <= NBJOUEURS Then
                        If CDbl(nomcontrole(1)) > FeuilleEdite.joueurs_vis.listeJou.Count Then
                            'il faut redimensionner le tableau
                            ReDim Preserve FeuilleEdite.joueurs_vis.listeJou(CInt(nomcontrole(1)))
                            FeuilleEdite.joueurs_vis.listeJou(CDbl(nomcontrole(1)) - 1) = New selrivan.jou
                        End If
                        With FeuilleEdite.joueurs_vis.listeJou(CDbl(nomcontrole(1)) - 1)
                            'on modifie le joueur en place
                            .lic = New selrivan.lic
                            .lic = licChoisi
                            If FeuilleEdite.joueurs_vis.IndexCapt < 0 Then
                                nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_exp"
                                Check_Champ(nomchamp)
                            End If

                            Dim ctrl As New ControleFeuille(FeuilleEdite)
                            ctrl.controle_joueur(FeuilleEdite.joueurs_vis.listeJou(CDbl(nomcontrole(1)) - 1), FeuilleEdite.conclusion.EqVis, FeuilleEdite.joueurs_vis)
                            ctrl.MsgBoxAnomalies()
                        End With
                    Else
                        If CDbl(nomcontrole(1)) - NBJOUEURS > FeuilleEdite.officiels_vis.listeJou.Count Then
                            'il faut redimensionner le tableau
                            ReDim Preserve FeuilleEdite.officiels_vis.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS)
                            FeuilleEdite.officiels_vis.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1) = New selrivan.jou
                        End If
                        With FeuilleEdite.officiels_vis.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1)
                            'on modifie le joueur en place
                            .lic = New selrivan.lic
                            .lic = licChoisi
                            .pos = CDbl(nomcontrole(1)) - NBJOUEURS
                            If FeuilleEdite.officiels_vis.IndexResp < 0 Then
                                nomchamp = nomcontrole(0) + "_" + nomcontrole(1) + "_exp"
                                Check_Champ(nomchamp)
                            End If

                            Dim ctrl As New ControleFeuille(FeuilleEdite)
                            ctrl.controle_officiel(FeuilleEdite.officiels_vis.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1), FeuilleEdite.conclusion.EqVis)
                            ctrl.MsgBoxAnomalies()
                            ctrl.controle_honorabilite(FeuilleEdite.officiels_vis.listeJou(CDbl(nomcontrole(1)) - NBJOUEURS - 1).lic)
                        End With
                    End If
                End SyncLock
            End If
        End If
    End Sub
#End Region

#Region "Gestion des champs de saisie"

    ''' <summary>
    ''' Searches all nested child controls; returns the first match's text, or an empty string when
    ''' no control has that name.
    ''' </summary>
    Public Function Lit_ChampTexte(nomchamp As String) As String

        If IsArray(Controls.Find(nomchamp, True)) Then
            Dim controlechamp() As Control = Controls.Find(nomchamp, True)
            If controlechamp.Count > 0 Then
                Lit_ChampTexte = controlechamp(0).Text
            Else
                Lit_ChampTexte = ""
            End If
        Else
            Lit_ChampTexte = ""
        End If

    End Function
    ''' <summary>
    ''' Enables the first matching control and empties its text, so a cleared field can be typed
    ''' into again.
    ''' </summary>
    Sub Raz_ChampTexte(nomchamp As String)

        Dim controlechamp() As Control
        If IsArray(Controls.Find(nomchamp, True)) Then
            controlechamp = Controls.Find(nomchamp, True)
            If controlechamp.Count > 0 Then
                controlechamp(0).Enabled = True
                controlechamp(0).Text = ""
            End If
        Else
            controlechamp = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Enables the first matching control. Fee fields, whose names hold "indkil" or "indfct" after
    ''' the first character, are enabled only when SaisieFraisOk is set; otherwise they are disabled
    ''' and coloured cyan.
    ''' </summary>
    Sub Libere_Champ(nomchamp As String)

        Dim controlechamp() As Control

        '  on teste si c'est un controlarray elmt si on est sur le champ des frais ins/arb/off

        If IsArray(Controls.Find(nomchamp, True)) Then
            controlechamp = Controls.Find(nomchamp, True)
            If controlechamp.Count > 0 Then
                If controlechamp(0).Name.IndexOf("indkil") > 0 Or
                    controlechamp(0).Name.IndexOf("indfct") > 0 Then
                    If FeuilleEdite.conclusion.champ.SaisieFraisOk Then
                        controlechamp(0).Enabled = True
                    Else
                        controlechamp(0).Enabled = False
                        controlechamp(0).BackColor = Color.Cyan
                    End If
                Else
                    controlechamp(0).Enabled = True
                End If
            End If
        Else
            controlechamp = Nothing
        End If

    End Sub
    ''' <summary>
    ''' The first match is cast to CheckBox, so a name that finds another kind of control throws.
    ''' Chgt_Capitaine is called directly with empty EventArgs after the tick.
    ''' </summary>
    Sub Check_Champ(nomchamp As String)

        Dim controlechamp() As Control
        Dim E As New EventArgs
        If IsArray(Controls.Find(nomchamp, True)) Then
            controlechamp = Controls.Find(nomchamp, True)
            If controlechamp.Count > 0 Then
                CType(controlechamp(0), CheckBox).Checked = True
                Chgt_Capitaine(controlechamp(0), E)
            End If
        Else
            controlechamp = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Enables and ticks the first match without calling Chgt_Capitaine, unlike Check_Champ.
    ''' </summary>
    Sub Set_ChampCheckBox(nomchamp As String)

        Dim controlechamp() As Control
        If IsArray(Controls.Find(nomchamp, True)) Then
            controlechamp = Controls.Find(nomchamp, True)
            If controlechamp.Count > 0 Then
                controlechamp(0).Enabled = True
                CType(controlechamp(0), CheckBox).Checked = True
            End If
        Else
            controlechamp = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Disables the first matching control; names that match nothing are ignored.
    ''' </summary>
    Sub Bloque_Champ(nomchamp As String)

        Dim controlechamp() As Control
        If IsArray(Controls.Find(nomchamp, True)) Then
            controlechamp = Controls.Find(nomchamp, True)
            If controlechamp.Count > 0 Then
                controlechamp(0).Enabled = False
            End If
        Else
            controlechamp = Nothing
        End If

    End Sub

#End Region

End Class
