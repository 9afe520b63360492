' Builds and runs the player grids of a beach scoresheet form. InitTable fills a TableLayoutPanel
' for one team with a ButtonFeuille for each licensed player or official and wires its click,
' double-click and hover events. A click sets the shared selection memoJprec. The action buttons
' (goal, shot, save, 7 m, suspensions, disqualification, medical) record an action for that button
' through Add_Action and then clear the selection. Double-clicks and hovers change the on-court
' flag of players, with at most seven active per team. Suspensions are queued in Lst2Mn_en_cours
' under its SyncRoot and kept sorted with CompareTemps. The Start button switches between the
' match timer and the break timer.
Imports System.Linq

Imports System.Xml
Imports System.Threading
Imports System.Windows.Input

Partial Public Class Form_FeuilleTableBeach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the players flagged EnJeu in each team into NbJactRec and NbJactVis. joueur_Dclick
    ''' calls it just before bringing a player in, so the seven-player cap is checked against fresh
    ''' counts.
    ''' </summary>
    Private Sub RecalculJouActifs()
        NbJactRec = 0
        For Each kj In FeuilleTable.joueurs_rec.listeJou
            If kj.EnJeu Then NbJactRec += 1
        Next
        NbJactVis = 0
        For Each kj In FeuilleTable.joueurs_vis.listeJou
            If kj.EnJeu Then NbJactVis += 1
        Next

    End Sub

    Private Sub InitTable(ByRef TableJ As System.Windows.Forms.TableLayoutPanel)
        Try
            Dim listej As selrivan.listejoueurs
            Dim typej As String
            Dim listeo As selrivan.listejoueurs
            Dim typeo As String
            Dim li As Integer
            Dim co As Integer
            Dim node_root As XmlNode
            Dim feuillej As ButtonFeuille
            ' Each created button is passed to MajJoueurXML together with this first child of the
            ' loaded XML data.
            node_root = XML.DataXMLue.FirstChild
            TableJ.Controls.Clear()
            ' The case-insensitive panel name picks the team: "TABLEREC" means home, and any other
            ' name means visitor. The two-letter prefixes become the start of each button name,
            ' and the handlers below use them to tell teams apart and players from officials.
            If TableJ.Name.ToUpper = "TABLEREC" Then
                listej = FeuilleTable.joueurs_rec
                typej = "JR"
                listeo = FeuilleTable.officiels_rec
                typeo = "OR"
            Else
                listej = FeuilleTable.joueurs_vis
                typej = "JV"
                listeo = FeuilleTable.officiels_vis
                typeo = "OV"

            End If
            li = 0
            co = 0
            ' The list is sorted on "NUM" before layout, so the grid cells follow that order.
            listej.tri("NUM", True)

            For Each kj In listej.listeJou  'le nb de lic maxi est de 18Vb
                If Not IsNothing(kj.lic) Then
                    Dim exclu As Boolean
                    exclu = False
                    ' Only during a draw (tirage_sort), the referee licence and the licence not
                    ' drawn are kept off the grid, matched by LIC_ID.
                    If FeuilleTable.tirage_sort Then
                        If Not IsNothing(FeuilleTable.arbitre1) Then
                            If kj.lic.LIC_ID = FeuilleTable.arbitre1.LIC_ID Then exclu = True
                        End If
                        If Not IsNothing(FeuilleTable.joueur_non_tire_sort) Then
                            If kj.lic.LIC_ID = FeuilleTable.joueur_non_tire_sort.LIC_ID Then exclu = True
                        End If
                    End If
                    If Not exclu Then
                        feuillej = New ButtonFeuille
                        feuillej.Name = typej & kj.lic.ID
                        feuillej.Joueur = kj
                        feuillej.RefreshAff()
                        AddHandler feuillej.ButtonSel, AddressOf joueur_click
                        AddHandler feuillej.ButtonSelDclick, AddressOf joueur_Dclick
                        AddHandler feuillej.ButtonMouseOn, AddressOf joueur_Mouse_On
                        AddHandler feuillej.ButtonMouseOff, AddressOf joueur_Mouse_Off
                        feuillej.li = li
                        feuillej.co = co
                        TableJ.Controls.Add(feuillej, co, li)
                        XML.MajJoueurXML(node_root, feuillej)
                        ' Players fill the grid row by row, NBCOTAB cells per row. For example,
                        ' with NBCOTAB = 4 the fifth player wraps to column 0 of row 1.
                        co += 1
                        If co >= NBCOTAB Then
                            co = 0
                            li += 1
                        End If
                        ' Entries without a licence get no button and do not consume a cell.
                        feuillej.ContextMenuStrip = ContextMenu_Jou_2
                    End If

                End If
            Next
            ' Officials are laid out from the cell at row 4, column 3, moving left and then up a
            ' row after column 0. They get only the click handler, so they can never be
            ' double-clicked in or swapped.
            li = 4
            co = 3

            ' The loop starts at Count - 3, so the last two entries of the officials list are
            ' never shown. With 6 entries, indices 3 to 0 go to row 4, columns 3, 2, 1, 0. With
            ' fewer than 3 entries the loop does not run.
            For cpt = listeo.listeJou.Count - 1 - 2 To 0 Step -1
                Dim kj As selrivan.jou
                kj = listeo.listeJou(cpt)
                If Not IsNothing(kj.lic) Then
                    feuillej = New ButtonFeuille
                    feuillej.Name = typeo & kj.lic.ID
                    feuillej.BackColor = Color.BlanchedAlmond
                    feuillej.Joueur = kj
                    feuillej.RefreshAff()
                    AddHandler feuillej.ButtonSel, AddressOf joueur_click

                    feuillej.li = li
                    feuillej.co = co
                    TableJ.Controls.Add(feuillej, co, li)
                    XML.MajJoueurXML(node_root, feuillej)
                    co -= 1
                    If co < 0 Then
                        co = 3
                        li -= 1
                    End If
                    feuillej.ContextMenuStrip = ContextMenu_Jou_2
                End If
            Next
            TableJ.ContextMenuStrip = ContextMenu_Joueur
        Catch ex As Exception
            ' Any error is reported with its stack trace, and the table is left as far as it was
            ' filled.
            FonctionsFeuille.traiterreur(False, "erreur Init Table " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' A player on court is simply taken off. For a bench player, a different selected button of
    ''' the same team prefix is taken off first, as a substitution. Then the sender comes in only if
    ''' its team has fewer than 7 active. Example: home has 7 on court and a bench player is
    ''' double-clicked with an active home player selected, so that player leaves, the count becomes
    ''' 6, and the sender enters.
    ''' </summary>
    Private Sub joueur_Dclick(sender As ButtonFeuille, e As EventArgs)
        Try
            ' Clearing the hover memo keeps a double-click from also being read as a swap.
            MemoJouGliss = Nothing
            If sender.Joueur.EnJeu Then
                sender.Joueur.EnJeu = False
            Else
                If Not IsNothing(memoJprec) Then
                    If memoJprec.Name <> sender.Name And memoJprec.Name.Substring(0, 2) = sender.Name.Substring(0, 2) Then
                        memoJprec.Joueur.EnJeu = False
                        memoJprec.RazSel()
                        memoJprec.RefreshAff()
                    Else
                        memoJprec.RazSel()
                    End If
                End If
                RecalculJouActifs()
                ' Only "JR" and "JV" names can be set in play, and each is checked against its own
                ' team count.
                If sender.Name.Substring(0, 2) = "JR" And NbJactRec < 7 Then sender.Joueur.EnJeu = True
                If sender.Name.Substring(0, 2) = "JV" And NbJactVis < 7 Then sender.Joueur.EnJeu = True
            End If

            sender.RefreshAff()
        Catch ex As Exception
            FonctionsFeuille.traiterreur(False, "erreur Boutton.Dclick " & ex.StackTrace & " " & ex.Message, True)

        End Try
    End Sub


    ''' <summary>
    ''' While TextBoxSup is shown, the click is spent on reassigning the pending ActionSupp to this
    ''' button and nothing else happens. Otherwise the click toggles the selection: clicking the
    ''' selected button clears it, and clicking another button moves it.
    ''' </summary>
    Private Sub joueur_click(sender As ButtonFeuille, e As EventArgs)
        Try
            MemoJouGliss = Nothing

            If Me.TextBoxSup.Visible Then
                ' remplace le nouveau bouton du même type s'il n'a 
                ' pas été sélectionné à cause d'une superposition d'action
                ReplaceAction(ActionSupp, sender, RowActionSupp)
                Me.TextBoxSup.Visible = False
                ActionSupp = Nothing
                Exit Sub

            Else
                Dim memoname As String
                memoname = ""
                If Not IsNothing(memoJprec) Then
                    memoname = memoJprec.Name
                    memoJprec.RazSel()
                End If

                If memoname = sender.Name Then
                    memoJprec = Nothing
                Else
                    memoJprec = sender
                    sender.SetSel()
                End If
            End If
            ' Keys held at click time fire an action at once (A/W save, Tab/LeftShift/T shot,
            ' LeftCtrl/B goal, LeftAlt/P/7 seven metres, R disqualification, E/2 two minutes).
            ' Each action handler clears memoJprec, so if several keys are held only the first
            ' matching line acts. For example, with A and B held the save is recorded and the goal
            ' handler finds no selection.
            If Keyboard.IsKeyDown(Key.A) Or Keyboard.IsKeyDown(Key.W) Then ButtonArret.PerformClick()
            If Keyboard.IsKeyDown(Key.Tab) Or Keyboard.IsKeyDown(Key.LeftShift) Or Keyboard.IsKeyDown(Key.T) Then ButtonTir.PerformClick()
            If Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.B) Then ButtonBut.PerformClick()
            If Keyboard.IsKeyDown(Key.LeftAlt) Or Keyboard.IsKeyDown(Key.P) Or Keyboard.IsKeyDown(Key.D7) Then Button7m.PerformClick()
            If Keyboard.IsKeyDown(Key.R) Then ButtonDi.PerformClick()
            If Keyboard.IsKeyDown(Key.E) Or Keyboard.IsKeyDown(Key.D2) Then Button2mn.PerformClick()


        Catch ex As Exception
            FonctionsFeuille.traiterreur(False, "erreur Boutton.Click " & ex.StackTrace & " " & ex.Message, True)

        End Try
    End Sub
    ''' <summary>
    ''' Remembers the last button the pointer entered; joueur_Mouse_Off uses it as one side of a
    ''' swap.
    ''' </summary>
    Private Sub joueur_Mouse_On(sender As ButtonFeuille, e As EventArgs)
        MemoJouGliss = sender
    End Sub
    ''' <summary>
    ''' Swaps the on-court state of the remembered button and the sender. It acts only when both
    ''' typeJou values share a first two characters that start with "J", the values differ, and
    ''' exactly one of the two is on court. The team's active count therefore stays the same. Every
    ''' path clears MemoJouGliss, so each hover pair triggers at most one swap.
    ''' </summary>
    Private Sub joueur_Mouse_Off(sender As ButtonFeuille, e As EventArgs)
        Try
            If IsNothing(MemoJouGliss) Then Exit Sub
            Dim s1 As String
            Dim s2 As String
            s1 = MemoJouGliss.Joueur.typeJou.Substring(0, 2)
            s2 = sender.Joueur.typeJou.Substring(0, 2)
            ' verifie que l'on est dans la même équipe
            If s1.Substring(0, 1) <> "J" Or s1 <> s2 Then
                MemoJouGliss = Nothing
                Exit Sub
            End If
            'verifie que on est pas sur le meme joueur
            If MemoJouGliss.Joueur.typeJou = sender.Joueur.typeJou Then
                MemoJouGliss = Nothing
                Exit Sub
            End If
            ' verifie si on ne veut pas intervertir deux joueurs qui sont dans le meme etat
            'c'est a dire tout deux dans le terrin ou tout deux au banc donc on sort
            If MemoJouGliss.Joueur.EnJeu = sender.Joueur.EnJeu Then
                MemoJouGliss = Nothing
                Exit Sub
            End If
            If MemoJouGliss.Joueur.EnJeu Then
                sender.Joueur.EnJeu = True
                MemoJouGliss.Joueur.EnJeu = False

            Else
                sender.Joueur.EnJeu = False
                MemoJouGliss.Joueur.EnJeu = True

            End If
            MemoJouGliss.RefreshAff()
            sender.RefreshAff()
            MemoJouGliss = Nothing

            ' After a swap the current selection's highlight is cleared.
            If Not IsNothing(memoJprec) Then
                memoJprec.RazSel()
            End If

        Catch ex As Exception
            FonctionsFeuille.traiterreur(False, "erreur joueur_Mouse_Off " & ex.StackTrace & " " & ex.Message, True)
            MemoJouGliss = Nothing

        End Try
    End Sub

    Private Sub AddTempoDI(MemoJprec As ButtonFeuille)
        SyncLock Lst2Mn_en_cours.SyncRoot
            ' ReDim Preserve grows the array by one slot for the new entry, and the list is then
            ' re-sorted and redisplayed. Unlike AddTempo2Mn, nb_2mn is not touched here.
            ReDim Preserve Lst2Mn_en_cours(Lst2Mn_en_cours.Count)
            Lst2Mn_en_cours(Lst2Mn_en_cours.Count - 1) = MemoJprec
            TriTempo2Mn(Lst2Mn_en_cours)
            Init_Liste2Mn()
        End SyncLock
    End Sub

    ''' <summary>
    ''' DI = True queues a disqualification timer without counting a two-minute suspension in
    ''' nb_2mn. The same button may be queued several times, once per sanction.
    ''' </summary>
    Private Sub AddTempo2Mn(MemoJprec As ButtonFeuille, Optional DI As Boolean = False)
        SyncLock Lst2Mn_en_cours.SyncRoot
            ReDim Preserve Lst2Mn_en_cours(Lst2Mn_en_cours.Count)
            If Not DI Then MemoJprec.Joueur.nb_2mn += 1
            Lst2Mn_en_cours(Lst2Mn_en_cours.Count - 1) = MemoJprec
            TriTempo2Mn(Lst2Mn_en_cours)
            Init_Liste2Mn()
        End SyncLock
    End Sub
    ''' <summary>
    ''' Adjusts only the first entry found with the button's name, scanning from the end. Its
    ''' Rentree2Mn is moved earlier by one exclusion duration instead of being removed; for example,
    ''' 900 with a duration of 120 becomes 780. The list is re-sorted and redisplayed only when a
    ''' match was found.
    ''' </summary>
    Private Sub SuppTempo2Mn(MemoJprec As ButtonFeuille)
        Dim cpt As Integer
        Dim t As Boolean
        t = False
        SyncLock Lst2Mn_en_cours.SyncRoot
            For cpt = Lst2Mn_en_cours.Count - 1 To 0 Step -1
                If Lst2Mn_en_cours(cpt).Name = MemoJprec.Name And t = False Then
                    Lst2Mn_en_cours(cpt).Rentree2Mn -= FeuilleTable.conclusion.champ.Param.Duree_exclusion
                    t = True
                End If
            Next
            If t Then
                TriTempo2Mn(Lst2Mn_en_cours)
                Init_Liste2Mn()
            End If

        End SyncLock

    End Sub


    ''' <summary>
    ''' Sorts the buttons with CompareTemps through OrderBy, which is stable, and puts the result
    ''' into the caller's variable through ByRef.
    ''' </summary>
    Public Sub TriTempo2Mn(ByRef Lst2Mn_en_cours() As ButtonFeuille)
        Dim MyQuery As IOrderedEnumerable(Of ButtonFeuille) = Nothing
        MyQuery = Lst2Mn_en_cours.OrderBy(Function(ButtonFeuille) ButtonFeuille, New CompareTemps())

        ' The query still holds the old array as its source, so giving the parameter a new array
        ' before enumerating does not empty the result.
        ReDim Lst2Mn_en_cours(MyQuery.Count - 1)

        Dim I As Integer = 0
        For Each botfeuille As ButtonFeuille In MyQuery
            Lst2Mn_en_cours(I) = botfeuille
            I += 1
        Next botfeuille
    End Sub

    ''' <summary>
    ''' A player's suspension marks are filled in the order mn1, mn2, mn3. mn2 is only for names
    ''' starting with "J", so officials go from the first mark straight to mn3. Each suspension
    ''' starts the timer, queues it, records the action and takes the person off court. The third
    ''' mark, in cyan, also disables the button. When all marks are shown nothing happens, the
    ''' selection stays, and any exception is ignored.
    ''' </summary>
    Private Sub Button2mn_Click(sender As Object, e As EventArgs) Handles Button2mn.Click
        Try

            If Not IsNothing(memoJprec) Then
                Dim JorO As Boolean

                JorO = (memoJprec.Name.Trim.Substring(0, 1).ToUpper = "J")
                If Not memoJprec.mn1.Visible Then
                    memoJprec.mn1.Visible = True
                    memoJprec.Tps2mnInit(FeuilleTable)
                    AddTempo2Mn(memoJprec)
                    Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Deux_Minutes)
                    memoJprec.Joueur.EnJeu = False
                    memoJprec.RefreshAff()
                    memoJprec = Nothing
                ElseIf Not memoJprec.mn2.Visible And JorO Then
                    memoJprec.mn2.Visible = True
                    memoJprec.Tps2mnInit(FeuilleTable)
                    AddTempo2Mn(memoJprec)
                    Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Deux_Minutes)
                    memoJprec.Joueur.EnJeu = False
                    memoJprec.RefreshAff()
                    memoJprec = Nothing
                ElseIf Not memoJprec.mn3.Visible Then
                    memoJprec.mn3.Visible = True
                    memoJprec.mn3.BackColor = Color.Cyan
                    memoJprec.Tps2mnInit(FeuilleTable)
                    memoJprec.Enabled = False
                    AddTempo2Mn(memoJprec)
                    Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Deux_Minutes)
                    memoJprec.Joueur.EnJeu = False
                    memoJprec.RefreshAff()
                    memoJprec = Nothing
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A disqualification uses the mn3 mark in red, disables the button and queues with DI = True,
    ''' so nb_2mn is unchanged. If mn3 is already shown, the button is only redrawn and the
    ''' selection dropped.
    ''' </summary>
    Private Sub ButtonDi_Click(sender As Object, e As EventArgs) Handles ButtonDi.Click
        Try

            If Not IsNothing(memoJprec) Then
                If Not memoJprec.mn3.Visible Then
                    memoJprec.mn3.BackColor = Color.Red
                    memoJprec.mn3.Visible = True
                    memoJprec.Tps2mnInit(FeuilleTable)
                    memoJprec.Enabled = False
                    AddTempo2Mn(memoJprec, True)
                    Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Disqualifiante_image)
                    memoJprec.Joueur.EnJeu = False
                    memoJprec.RefreshAff()
                    memoJprec = Nothing
                Else
                    memoJprec.RefreshAff()
                    memoJprec = Nothing
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same as the disqualification above but with a dark blue mark and the DIRI action. Here the
    ''' selection is kept when mn3 is already shown.
    ''' </summary>
    Private Sub ButtonDir_Click(sender As Object, e As EventArgs) Handles ButtonDiR.Click
        If Not IsNothing(memoJprec) Then
            If Not memoJprec.mn3.Visible Then
                memoJprec.mn3.BackColor = Color.DarkBlue
                memoJprec.mn3.Visible = True
                memoJprec.Tps2mnInit(FeuilleTable)
                memoJprec.Enabled = False
                AddTempo2Mn(memoJprec, True)
                Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.DIRI)
                memoJprec.Joueur.EnJeu = False
                memoJprec.RefreshAff()
                memoJprec = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' A goal is counted only for "JR" or "JV" names, using the current period. Selected officials
    ''' are simply deselected.
    ''' </summary>
    Private Sub ButtonBut_Click(sender As Object, e As EventArgs) Handles ButtonBut.Click
        If Not IsNothing(memoJprec) Then
            If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
                If memoJprec.Name.Substring(0, 2).ToUpper = "JR" Then
                    memoJprec.AddBut(FeuilleTable.DataReel.periode)
                    Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.But)
                End If
                If memoJprec.Name.Substring(0, 2).ToUpper = "JV" Then
                    memoJprec.AddBut(FeuilleTable.DataReel.periode)
                    Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.But)
                End If


            End If
            memoJprec.RazSel()
            memoJprec = Nothing

        End If

    End Sub
    ''' <summary>
    ''' Records a goal under CODE_BUTS_2 for any name starting with "J".
    ''' </summary>
    Private Sub ButtonBut2_Click(sender As Object, e As EventArgs) Handles ButtonBut2.Click
        If Not IsNothing(memoJprec) Then
            If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
                memoJprec.AddBut(FeuilleTable.DataReel.periode)
                Add_Action(memoJprec, CODE_BUTS_2)
            End If
            memoJprec.RazSel()
            memoJprec = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Records a goal under CODE_BUTS_SPEC for any name starting with "J".
    ''' </summary>
    Private Sub ButtonButOr_Click(sender As Object, e As EventArgs) Handles ButtonButOr.Click
        If Not IsNothing(memoJprec) Then
            If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
                memoJprec.AddBut(FeuilleTable.DataReel.periode)
                Add_Action(memoJprec, CODE_BUTS_SPEC)
            End If
            memoJprec.RazSel()
            memoJprec = Nothing
        End If
    End Sub
    ''' <summary>
    ''' A seven-metre goal is counted for "JR" or "JV" names with the current period. Other
    ''' selections are cleared without a record.
    ''' </summary>
    Private Sub Button7m_Click(sender As Object, e As EventArgs) Handles Button7m.Click
        If Not IsNothing(memoJprec) Then

            If memoJprec.Name.Substring(0, 2).ToUpper = "JR" Then
                memoJprec.AddBut7m(FeuilleTable.DataReel.periode)
                Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Sept_Metres)
            End If
            If memoJprec.Name.Substring(0, 2).ToUpper = "JV" Then
                memoJprec.AddBut7m(FeuilleTable.DataReel.periode)
                Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Sept_Metres)
            End If


            memoJprec.RazSel()
            memoJprec = Nothing

        End If

    End Sub
    ''' <summary>
    ''' A shot is only recorded as an action; no counter on the button changes.
    ''' </summary>
    Private Sub ButtonTir_Click(sender As Object, e As EventArgs) Handles ButtonTir.Click
        If Not IsNothing(memoJprec) Then
            If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
                Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Tir)
            End If
            memoJprec.RazSel()
            memoJprec = Nothing

        End If

    End Sub
    ''' <summary>
    ''' A save is recorded for names starting with "J". The selection is cleared in every case.
    ''' </summary>
    Private Sub ButtonArret_Click(sender As Object, e As EventArgs) Handles ButtonArret.Click
        If Not IsNothing(memoJprec) Then
            If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
                Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Arret)
            End If
            memoJprec.RazSel()
            memoJprec = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns the dialog's answer. Any failure while showing it maps to Ignore, which the caller
    ''' treats as cancel.
    ''' </summary>
    Private Function MsgBox_Poursuite_Commotion(Question As String) As MsgBoxResult
        Dim dlg As MsgBox_Poursuite
        dlg = New MsgBox_Poursuite(Question)
        Try
            dlg.ShowDialog()
            MsgBox_Poursuite_Commotion = dlg.Reponse
        Catch ex As Exception
            MsgBox_Poursuite_Commotion = MsgBoxResult.Ignore
        End Try
    End Function

    ''' <summary>
    ''' The answer picks the record: Yes records authorisation, Cancel records forfeit, Ignore
    ''' records nothing, and any other result records refusal. The selection is cleared whatever the
    ''' answer.
    ''' </summary>
    Private Sub ButtonMedical_Click(sender As Object, e As EventArgs) Handles ButtonMedical.Click
        Dim r As MsgBoxResult
        If Not IsNothing(memoJprec) Then
            r = MsgBox_Poursuite_Commotion("Le joueur  " & memoJprec.Joueur.typeJou & " " & memoJprec.Joueur.lic.AffNom_Club & " Est-il autorisé par son Officiel Responsable à reprendre le jeu ? ")
            Select Case r
                Case MsgBoxResult.Ignore
                    ' annuler l'action
                Case MsgBoxResult.Yes
                    Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Autorisation_jeu)
                Case MsgBoxResult.Cancel
                    Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Forfait)
                Case Else
                    Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Refus_jeu)
            End Select

            memoJprec.RazSel()
            memoJprec = Nothing


        End If
    End Sub


    Private Sub ButtonStart_Click(sender As Object, e As EventArgs) Handles ButtonStart.Click
        Dim TempsLimite As Integer
        If TimerMatch.Enabled Then
            TimerMatch.Enabled = False
            ' On stop, the interval is set to the time left until the pending tick, so resuming
            ' finishes the current second instead of starting a full one. Example: 300 ms after
            ' MemoTpsMatch it becomes 700. Once the tick is overdue it becomes 1.
            If 1000 + MemoTpsMatch - Environment.TickCount() > 0 Then
                TimerMatch.Interval = 1000 + MemoTpsMatch - Environment.TickCount()
            Else
                TimerMatch.Interval = 1
            End If
            ButtonStart.Text = "START"
            ButtonStart.BackColor = Color.Green
            Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Fin_Periode)
            ' The break timer starts from now with 1-second ticks, and its display restarts at 0.
            MemoMiTemps = Environment.TickCount
            Timer_Mitemps.Enabled = True
            Timer_Mitemps.Start()
            Timer_Mitemps.Interval = 1000
            TextMiTemps.Text = Afftemps(0, False)
            TextMiTemps.Visible = True

        Else
            ' The limit is the number of periods times the period length times 60. For example, 2
            ' periods of 10 give 1200, and TempsMatch is compared against it. At or beyond the
            ' limit the clock will not restart.
            TempsLimite = FeuilleTable.conclusion.champ.Param.NB_periodes * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
            TextMiTemps.Visible = False
            If FeuilleTable.DataReel.TempsMatch < TempsLimite Then
                TimerMatch.Enabled = True
                ' MemoTpsMatch is set back by the time already waited, so MemoTpsMatch + 1000 is
                ' when the next tick is due, matching the stop formula. Example: an interval of
                ' 700 gives now − 300.
                MemoTpsMatch = CLng(Environment.TickCount() + TimerMatch.Interval - 1000)
                ButtonStart.Text = "STOP"
                ButtonStart.BackColor = Color.Red
                Add_Action(memoJprec, Gestion_Erreur_V3.Action_Type_Simplon.Debut_Periode)
                Timer_Mitemps.Enabled = False
                Timer_Mitemps.Stop()
                TextMiTemps.Visible = False
                MemoMiTemps = CLng(Environment.TickCount() + Timer_Mitemps.Interval - 1000)
                Tps_MiTEmps = 0

            Else
                MsgBox("Temps réglementaire écoulé ,  la feuille de table ne prend pas en compte les prolongations")

            End If

        End If


    End Sub


End Class
