' Builds and drives the player and official buttons of the match sheet for each side. InitTable
' fills a TableLayoutPanel from the FeuilleTable lists and wires the hover, click and double-click
' handlers. A click stores the button in the shared memoJprec selection; the action buttons record
' an action for it through Add_Action and then clear it. Double-clicks and hover gestures toggle
' EnJeu, with at most 7 active players per side as counted by RecalculJouActifs. Suspensions live
' in Lst2Mn_en_cours, which is changed under its SyncRoot lock and re-sorted with CompareTemps
' after each change, and ButtonStart toggles the match clock and the break clock.
Imports System.Threading


Partial Public Class Form_FeuilleTable
    Inherits Form

#Region "Variables"

#End Region


    ''' <summary>
    ''' Reorders only the player buttons (typeJou starting with "J") by ascending numero. It runs an
    ''' insertion sort into the parallel arrays tri and n1, then re-adds those buttons row by row
    ''' from cell (0,0); other buttons keep their cells.
    ''' </summary>
    Private Sub Tri_Table(ByRef TableJ As TableLayoutPanel)
        Try
            Dim tri() As ButtonFeuille
            Dim i As Integer
            Dim n1() As Integer
            Dim NbJ As Integer = 0
            ReDim tri(-1)
            ReDim n1(-1)
            For Each B As ButtonFeuille In TableJ.Controls
                If B.Joueur.typeJou.Substring(0, 1) = "J" Then
                    ReDim Preserve tri(NbJ)
                    ReDim Preserve n1(NbJ)
                    If NbJ = 0 Then
                        tri(NbJ) = B
                        n1(NbJ) = B.Joueur.numero
                    Else
                        ' Walks back from the last sorted entry and shifts each larger number one
                        ' slot right until a number that is not greater is found; setting i to -1
                        ' ends the loop after placing the button. Example: with 5 and 9 sorted, 7
                        ' arrives: 9 moves to slot 2, 5 stops the walk and 7 goes into slot 1.
                        For i = NbJ - 1 To 0 Step -1
                            If n1(i) > B.Joueur.numero Then
                                n1(i + 1) = n1(i)
                                tri(i + 1) = tri(i)
                            Else
                                tri(i + 1) = B
                                n1(i + 1) = B.Joueur.numero
                                i = -1
                            End If
                            ' Reached only when the shifting went all the way down to slot 0, that
                            ' is, when the new number is smaller than every sorted one, so it
                            ' takes the first slot.
                            If i = 0 Then
                                tri(i) = B
                                n1(i) = B.Joueur.numero
                            End If
                        Next
                        If i > 0 Then
                            tri(i) = B
                            n1(i) = B.Joueur.numero
                        End If
                    End If
                    NbJ = NbJ + 1
                End If
            Next

            'Supression et affichage
            Dim LiCourante As Integer = 0
            Dim CoCourante As Integer = 0
            ' Each button is removed and added back at the next cell, wrapping to a new row once
            ' ColumnCount columns are filled; li and co mirror the cell so the position can be
            ' read from the button.
            For Each B As ButtonFeuille In tri
                TableJ.Controls.Remove(B)
                B.li = LiCourante
                B.co = CoCourante
                TableJ.Controls.Add(B, CoCourante, LiCourante)
                CoCourante = CoCourante + 1
                If CoCourante >= TableJ.ColumnCount Then
                    CoCourante = 0
                    LiCourante = LiCourante + 1
                End If
                B.Refresh()
            Next
            TableJ.ResumeLayout()
            TableJ.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Counts the players with EnJeu set on each side into the form fields NbJactRec and NbJactVis;
    ''' the double-click handler reads them to cap a side at 7 active players.
    ''' </summary>
    Private Sub RecalculJouActifs()
        Dim JR As selrivan.jou
        Dim JV As selrivan.jou
        NbJactRec = 0
        For Each JR In FeuilleTable.joueurs_rec.listeJou
            If JR.EnJeu Then NbJactRec += 1
        Next
        NbJactVis = 0
        For Each JV In FeuilleTable.joueurs_vis.listeJou
            If JV.EnJeu Then NbJactVis += 1
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds one side's panel from scratch. A panel named "TABLEREC", in any case, gets the home
    ''' lists; any other name gets the visitors. The prefix JR, JV, OR or OV put at the start of
    ''' each button Name is what the other handlers test to tell the side and a player from an
    ''' official.
    ''' </summary>
    Private Sub InitTable(ByRef TableJ As TableLayoutPanel)
        Try
            Dim typeJ As String
            Dim Listjou As selrivan.listejoueurs
            Dim typeO As String
            Dim ListOff As selrivan.listejoueurs
            Dim node_root As Xml.XmlNode = XML.DataXMLue.FirstChild
            TableJ.Controls.Clear()

            Dim monlicpris As Boolean

            If TableJ.Name.ToUpper = "TABLEREC" Then
                Listjou = FeuilleTable.joueurs_rec
                typeJ = "JR"
                ListOff = FeuilleTable.officiels_rec
                typeO = "OR"
            Else
                Listjou = FeuilleTable.joueurs_vis
                typeJ = "JV"
                ListOff = FeuilleTable.officiels_vis
                typeO = "OV"
            End If

            '1.20
            ' on inverse pour avoir les joueurs par en haut ( rangée 0 et colomne 0 les joueurs du GB )
            'et les officiels par en bas ( derniere rangée et colonne les officiels Couche)
            Dim lipos As Integer = 0
            Dim cpos As Integer = 0
            ' Players are laid out in the order this sort leaves, filling four columns per row
            ' from the top-left cell.
            Listjou.tri("NUM", True)
            For Each L As selrivan.jou In Listjou.listeJou
                If L.lic IsNot Nothing Then
                    monlicpris = False
                    ' During the draw for the first team, a player whose licence matches arbitre1
                    ' or joueur_non_tire_sort gets no button.
                    If FeuilleTable.tirage_sort Then
                        'tirage au sort de première équipe
                        If Not IsNothing(FeuilleTable.arbitre1) AndAlso L.lic.LIC_ID = FeuilleTable.arbitre1.LIC_ID Then monlicpris = True
                        If Not IsNothing(FeuilleTable.joueur_non_tire_sort) AndAlso L.lic.LIC_ID = FeuilleTable.joueur_non_tire_sort.LIC_ID Then monlicpris = True
                    End If
                    If Not monlicpris Then
                        Dim B As New ButtonFeuille
                        B.Name = typeJ & L.lic.ID
                        B.Joueur = L
                        B.RefreshAff()
                        AddHandler B.ButtonSel, AddressOf joueur_click
                        AddHandler B.ButtonSelDclick, AddressOf joueur_Dclick
                        AddHandler B.ButtonMouseOn, AddressOf joueur_Mouse_On
                        AddHandler B.ButtonMouseOff, AddressOf joueur_Mouse_Off
                        B.li = lipos
                        B.co = cpos
                        TableJ.Controls.Add(B, cpos, lipos)
                        ' Each button is also written into the XML data under the first child node
                        ' of DataXMLue.
                        XML.MajJoueurXML(node_root, B)
                        cpos = cpos + 1
                        If cpos >= 4 Then
                            cpos = 0
                            lipos = lipos + 1
                        End If
                        B.ContextMenuStrip = ContextMenu_Jou_2
                    End If
                End If
            Next
            ' Officials fill from the bottom-right cell (row 4, column 3) leftwards, then move up
            ' a row. The loop starts at Count - 3, so the last two entries of the list never get a
            ' button: with 6 officials, indexes 3 to 0 land in cells (4,3), (4,2), (4,1) and
            ' (4,0).
            lipos = 4
            cpos = 3
            For i = (ListOff.listeJou.Count - 1 - 2) To 0 Step -1
                Dim O As selrivan.jou = ListOff.listeJou(i)
                If O.lic IsNot Nothing Then
                    ' Officials get only the click handler, so they can be selected for actions
                    ' but are not affected by double-clicks or hover swaps.
                    Dim B As New ButtonFeuille
                    B.Name = typeO & O.lic.ID
                    B.BackColor = Color.BlanchedAlmond
                    B.Joueur = O

                    B.RefreshAff()
                    AddHandler B.ButtonSel, AddressOf joueur_click
                    B.li = lipos
                    B.co = cpos
                    TableJ.Controls.Add(B, cpos, lipos)

                    XML.MajJoueurXML(node_root, B)
                    cpos = cpos - 1
                    If cpos < 0 Then
                        cpos = 3
                        lipos = lipos - 1
                    End If
                    B.ContextMenuStrip = ContextMenu_Jou_2
                End If
            Next

            TableJ.ContextMenuStrip = ContextMenu_Joueur

        Catch ex As Exception
            traiterreur(False, "erreur Init Table " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on an active player takes them off court. On an inactive player, a pending
    ''' selection of another button with the same two-letter prefix is taken off first, and then the
    ''' player enters only if the side has fewer than 7 active. Example: 7 home players are active
    ''' and one is selected; double-clicking a home bench player takes the selected one off, the
    ''' count drops to 6 and the bench player enters.
    ''' </summary>
    Private Sub joueur_Dclick(sender As ButtonFeuille, e As EventArgs)
        Try
            MemoJouGliss = Nothing
            'si le joueur en cours est il seléctionné? alors le joueur devient EnJeu False et c'est tout
            'si le joueur en cours n'est pas sélectionné et ON a un joueur en attente : on regarde si c'esst un remplacement? ajouter action 15 ou on enleve l'attente
            'si on n'a pas de joueur en attente, on regarde si le rempalcant est possible (moins de 7 joueurs)
            If sender.Joueur.EnJeu Then
                sender.Joueur.EnJeu = False
            Else
                If Not IsNothing(memoJprec) Then
                    If memoJprec.Name <> sender.Name And memoJprec.Name.Substring(0, 2) = sender.Name.Substring(0, 2) Then 'remplacement pas possible
                        memoJprec.Joueur.EnJeu = False
                        memoJprec.RazSel()
                        memoJprec.RefreshAff()
                    Else
                        memoJprec.RazSel()
                    End If
                End If
                RecalculJouActifs()
                If sender.Name.Substring(0, 2) = "JR" And NbJactRec < 7 Then sender.Joueur.EnJeu = True
                If sender.Name.Substring(0, 2) = "JV" And NbJactVis < 7 Then sender.Joueur.EnJeu = True
            End If
            sender.RefreshAff()

        Catch ex As Exception
            traiterreur(False, "erreur Boutton.Dclick " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the selection that the action buttons consume, unless a correction is pending.
    ''' </summary>
    Private Sub joueur_click(sender As ButtonFeuille, e As EventArgs)
        Try
            MemoJouGliss = Nothing
            'si on passe ici alors joueur n'est pas ou est EnJeu donc on peut le sélectionner ou le déselectionner pour une action
            If TextBoxSup.Visible Then
                ReplaceAction(ActionSupp, sender, RowActionSupp)
                TextBoxSup.Visible = False
                ActionSupp = Nothing
                Exit Sub
            End If
            Dim jouname As String = ""
            If Not IsNothing(memoJprec) Then
                jouname = memoJprec.Name
                memoJprec.RazSel()
            End If
            ' Clicking the selected button again deselects it; clicking any other button replaces
            ' the selection.
            If jouname = sender.Name Then
                memoJprec = Nothing
            Else
                memoJprec = sender
                sender.SetSel()
            End If

            ' A key remembered in MemoTouche fires the matching action button at once, and that
            ' button consumes the selection just made: A or W fires ButtonArret, Tab, Shift or T
            ' fires ButtonTir, Ctrl or B fires ButtonBut, Alt, P or 7 fires Button7m, R fires
            ' ButtonDi, E or 2 fires Button2mn, and J fires ButtonAvt. If the click just
            ' deselected, memoJprec is Nothing and these buttons do nothing.
            If MemoTouche = Keys.A Or MemoTouche = Keys.W Then ButtonArret.PerformClick()

            If MemoTouche = Keys.Tab Or MemoTouche = Keys.ShiftKey Or MemoTouche = Keys.T Then ButtonTir.PerformClick()
            If MemoTouche = Keys.ControlKey Or MemoTouche = Keys.B Then ButtonBut.PerformClick()
            If MemoTouche = Keys.Menu Or MemoTouche = Keys.P Or MemoTouche = Keys.D7 Then Button7m.PerformClick()

            If MemoTouche = Keys.R Then ButtonDi.PerformClick()

            If MemoTouche = Keys.E Or MemoTouche = Keys.D2 Then Button2mn.PerformClick()

            If MemoTouche = Keys.J Then ButtonAvt.PerformClick()

        Catch ex As Exception
            traiterreur(False, "erreur Boutton.Click " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the button that raised ButtonMouseOn; a later ButtonMouseOff may then swap EnJeu
    ''' between the two. Click and double-click clear it.
    ''' </summary>
    Private Sub joueur_Mouse_On(sender As ButtonFeuille, e As EventArgs)
        MemoJouGliss = sender
    End Sub

    ''' <summary>
    ''' A swap happens only when both typeJou values share a two-letter prefix starting with "J",
    ''' differ in full, and exactly one of the two players is active; the active state then moves
    ''' from one player to the other. Every exit clears MemoJouGliss, so one gesture is used only
    ''' once.
    ''' </summary>
    Private Sub joueur_Mouse_Off(sender As ButtonFeuille, e As EventArgs)
        Try
            If IsNothing(MemoJouGliss) Then Exit Sub
            Dim typeJ As String = MemoJouGliss.Joueur.typeJou.Substring(0, 2)
            Dim typeJS As String = sender.Joueur.typeJou.Substring(0, 2)
            If typeJ.Substring(0, 1) <> "J" Or typeJ <> typeJS Then
                MemoJouGliss = Nothing
                Exit Sub
            End If
            If MemoJouGliss.Joueur.typeJou = sender.Joueur.typeJou Then
                MemoJouGliss = Nothing
                Exit Sub
            End If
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
            ' After a swap, any pending selection is cleared on screen, although memoJprec keeps
            ' its reference.
            If Not IsNothing(memoJprec) Then memoJprec.RazSel()
        Catch ex As Exception
            traiterreur(False, "erreur joueur_Mouse_Off " & ex.StackTrace & " " & ex.Message, True)
            MemoJouGliss = Nothing
        End Try
    End Sub

#Region "Gestion Action 2 minutes exclusion et rentée"

    ''' <summary>
    ''' Appends a button to the running suspensions without touching nb_2mn, then re-sorts and
    ''' redraws the list inside the SyncRoot lock.
    ''' </summary>
    Private Sub AddTempoDI(MemoJprec As ButtonFeuille)
        SyncLock Lst2Mn_en_cours.SyncRoot
            ReDim Preserve Lst2Mn_en_cours(Lst2Mn_en_cours.Count)
            Lst2Mn_en_cours(Lst2Mn_en_cours.Count - 1) = MemoJprec
            TriTempo2Mn(Lst2Mn_en_cours)
            Init_Liste2Mn()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Grows the array by one and puts the button last. nb_2mn counts only two-minute suspensions,
    ''' so the disqualification handlers pass DI = True. Sorting and Init_Liste2Mn run before the
    ''' lock is released.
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
    ''' Does not remove the entry. It takes the first match by Name, searching from the end, lowers
    ''' its Rentree2Mn by Duree_exclusion and re-sorts; a button listed twice has only one entry
    ''' changed, and with no match nothing changes.
    ''' </summary>
    Private Sub SuppTempo2Mn(MemoJprec As ButtonFeuille)
        Dim trouve As Boolean = False
        SyncLock Lst2Mn_en_cours.SyncRoot
            For i As Integer = Lst2Mn_en_cours.Count - 1 To 0 Step -1
                If Lst2Mn_en_cours(i).Name = MemoJprec.Name And Not trouve Then
                    Lst2Mn_en_cours(i).Rentree2Mn -= FeuilleTable.conclusion.champ.Param.Duree_exclusion
                    trouve = True
                End If
            Next
            If trouve Then
                TriTempo2Mn(Lst2Mn_en_cours)
                Init_Liste2Mn()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Rebuilds the array in CompareTemps order. OrderBy is deferred and holds the original array,
    ''' so reassigning the ByRef parameter with ReDim does not affect what Count and For Each read
    ''' afterwards. An empty array gives ReDim(-1), which is again an empty array.
    ''' </summary>
    Public Sub TriTempo2Mn(ByRef Lst2Mn_en_cours() As ButtonFeuille)
        Dim OrdreTable As System.Linq.IOrderedEnumerable(Of ButtonFeuille) = Nothing
        Dim monoj As ButtonFeuille

        OrdreTable = System.Linq.Enumerable.OrderBy(Lst2Mn_en_cours, Function(ButtonFeuille) ButtonFeuille, New CompareTemps())
        ReDim Lst2Mn_en_cours(CInt((Enumerable.Count(OrdreTable) - 1)))
        Dim ii As Integer = 0
        For Each monoj In OrdreTable
            Lst2Mn_en_cours(ii) = monoj
            ii += 1
        Next
    End Sub

#End Region

#Region "boutons actions joueurs"
    ''' <summary>
    ''' Shows the warning mark and records action 1 only if Joueur.avert is not yet set; the
    ''' selection is cleared in both cases.
    ''' </summary>
    Private Sub ButtonAvt_Click(sender As Object, e As EventArgs) Handles ButtonAvt.Click
        If Not IsNothing(memoJprec) Then
            If Not memoJprec.Joueur.avert Then
                memoJprec.Avt.Visible = True
                Add_Action(memoJprec, 1)
            End If
            memoJprec.RazSel()
            memoJprec = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Escalating suspensions: the first fills mn1, the second fills mn2 (players only), and the
    ''' next fills mn3 in cyan and disables the button. Each one starts the button's timer, adds it
    ''' to the suspensions list (raising nb_2mn), records action 2 and takes the player off. An
    ''' official therefore goes from mn1 straight to mn3. Once every mark is shown, nothing happens
    ''' and the selection stays.
    ''' </summary>
    Private Sub Button2mn_Click(sender As Object, e As EventArgs) Handles Button2mn.Click
        Try
            If Not IsNothing(memoJprec) Then
                Dim est_joueur As Boolean = (memoJprec.Name.Trim.Substring(0, 1).ToUpper = "J")
                If Not memoJprec.mn1.Visible Then
                    memoJprec.mn1.Visible = True
                    memoJprec.Tps2mnInit(FeuilleTable)
                    AddTempo2Mn(memoJprec)
                    Add_Action(memoJprec, 2)
                    memoJprec.Joueur.EnJeu = False
                    memoJprec.RefreshAff()
                    memoJprec = Nothing
                    Exit Sub
                End If
                If Not memoJprec.mn2.Visible And est_joueur Then
                    memoJprec.mn2.Visible = True
                    memoJprec.Tps2mnInit(FeuilleTable)
                    AddTempo2Mn(memoJprec)
                    Add_Action(memoJprec, 2)
                    memoJprec.Joueur.EnJeu = False
                    memoJprec.RefreshAff()
                    memoJprec = Nothing
                    Exit Sub
                End If
                If Not memoJprec.mn3.Visible Then
                    memoJprec.mn3.Visible = True
                    memoJprec.mn3.BackColor = Color.Cyan
                    memoJprec.Tps2mnInit(FeuilleTable)
                    memoJprec.Enabled = False
                    AddTempo2Mn(memoJprec)
                    Add_Action(memoJprec, 2)
                    memoJprec.Joueur.EnJeu = False
                    memoJprec.RefreshAff()
                    memoJprec = Nothing
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Direct disqualification: shows mn3 in red, disables the button and adds it to the
    ''' suspensions list with DI set, so nb_2mn is unchanged, then records action 3. If mn3 is
    ''' already shown, the reference is only dropped.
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
                    Add_Action(memoJprec, 3)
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
    ''' Works like ButtonDi but with a dark blue mark and action 13; if mn3 is already shown, the
    ''' selection is kept.
    ''' </summary>
    Private Sub ButtonDir_Click(sender As Object, e As EventArgs) Handles ButtonDiR.Click
        If Not IsNothing(memoJprec) Then
            If Not memoJprec.mn3.Visible Then
                memoJprec.mn3.BackColor = Color.DarkBlue
                memoJprec.mn3.Visible = True
                memoJprec.Tps2mnInit(FeuilleTable)
                memoJprec.Enabled = False
                AddTempo2Mn(memoJprec, True)
                Add_Action(memoJprec, 13)
                memoJprec.Joueur.EnJeu = False
                memoJprec.RefreshAff()
                memoJprec = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Goals count only for players: the JR and JV tests each call AddBut and record action 4,
    ''' while an official's selection is just cleared.
    ''' </summary>
    Private Sub ButtonBut_Click(sender As Object, e As EventArgs) Handles ButtonBut.Click
        If Not IsNothing(memoJprec) Then
            If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
                If memoJprec.Name.Substring(0, 2).ToUpper = "JR" Then
                    memoJprec.AddBut()
                    Add_Action(memoJprec, 4)
                End If
                If memoJprec.Name.Substring(0, 2).ToUpper = "JV" Then
                    memoJprec.AddBut()
                    Add_Action(memoJprec, 4)
                End If
            End If
            memoJprec.RazSel()
            memoJprec = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Seven-metre goal, for JR and JV buttons only, recorded as action 5; the selection is cleared
    ''' in every case.
    ''' </summary>
    Private Sub Button7m_Click(sender As Object, e As EventArgs) Handles Button7m.Click
        If Not IsNothing(memoJprec) Then
            If memoJprec.Name.Substring(0, 2).ToUpper = "JR" Then
                memoJprec.AddBut7m()
                Add_Action(memoJprec, 5)
            End If
            If memoJprec.Name.Substring(0, 2).ToUpper = "JV" Then
                memoJprec.AddBut7m()
                Add_Action(memoJprec, 5)
            End If
            memoJprec.RazSel()
            memoJprec = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Records a shot as action 6 for players only; the selection is cleared either way, and
    ''' ButtonArret below does the same with action 9.
    ''' </summary>
    Private Sub ButtonTir_Click(sender As Object, e As EventArgs) Handles ButtonTir.Click
        If Not IsNothing(memoJprec) Then
            If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
                Add_Action(memoJprec, 6)
            End If
            memoJprec.RazSel()
            memoJprec = Nothing
        End If
    End Sub

    Private Sub ButtonArret_Click(sender As Object, e As EventArgs) Handles ButtonArret.Click
        If Not IsNothing(memoJprec) Then
            If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
                Add_Action(memoJprec, 9)
            End If
            memoJprec.RazSel()
            memoJprec = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shows the modal MsgBox_Poursuite dialog with the question and returns its Reponse; if
    ''' showing it throws, Ignore is returned.
    ''' </summary>
    Private Function MsgBox_Poursuite_Commotion(Question As String) As MsgBoxResult
        Dim MsgBox_Commotion As New MsgBox_Poursuite(Question)
        Try
            MsgBox_Commotion.ShowDialog()
            Return MsgBox_Commotion.Reponse
        Catch e As Exception
            Return MsgBoxResult.Ignore
        End Try
    End Function

    ''' <summary>
    ''' Records action 19 for any selected button, officials included.
    ''' </summary>
    Private Sub ButtonMedical_Click(sender As Object, e As EventArgs) Handles ButtonMedical.Click
        If Not IsNothing(memoJprec) Then
            Add_Action(memoJprec, 19)
            memoJprec.RazSel()
            memoJprec = Nothing

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Toggles the match clock. Stopping saves the unused part of the current second as the next
    ''' Interval, and starting moves MemoTpsMatch back by the time already spent in that second.
    ''' Example: started at tick 50000 and stopped at 50300, the Interval becomes 700; restarted at
    ''' 60000, MemoTpsMatch = 60000 + 700 - 1000 = 59700, as if 300 ms of that second had passed.
    ''' </summary>
    Private Sub ButtonStart_Click(sender As Object, e As EventArgs) Handles ButtonStart.Click

        If TimerMatch.Enabled Then
            TimerMatch.Enabled = False
            ' A Windows Forms Timer needs a positive Interval, so a stop that comes later than the
            ' second's end falls back to 1 ms.
            If 1000 + MemoTpsMatch - Environment.TickCount > 0 Then
                TimerMatch.Interval = 1000 + MemoTpsMatch - Environment.TickCount
            Else
                TimerMatch.Interval = 1
            End If
            ButtonStart.Text = "START"
            ButtonStart.BackColor = Color.Green
            ' Actions 11 (stop) and 10 (start) are recorded with whatever is selected, which may
            ' be Nothing.
            Add_Action(memoJprec, 11)

            ' While the match is stopped, Timer_Mitemps counts the break from 0, ticking every
            ' second, and TextMiTemps shows it.
            MemoMiTemps = Environment.TickCount
            Timer_Mitemps.Enabled = True
            Timer_Mitemps.Start()
            Timer_Mitemps.Interval = 1000
            TextMiTemps.Text = Afftemps(0, False)
            TextMiTemps.Visible = True
        Else
            ' Regulation length in seconds: 2 periods of 30 minutes give 2 × 30 × 60 = 3600. Once
            ' TempsMatch reaches it, the clock cannot be restarted.
            Dim matchreglTotal As Integer = FeuilleTable.conclusion.champ.Param.NB_periodes * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
            TextMiTemps.Visible = False

            If FeuilleTable.DataReel.TempsMatch < matchreglTotal Then
                TimerMatch.Enabled = True
                MemoTpsMatch = Environment.TickCount + TimerMatch.Interval - 1000
                ButtonStart.Text = "STOP"
                ButtonStart.BackColor = Color.Red
                Add_Action(memoJprec, 10)

                Timer_Mitemps.Enabled = False
                Timer_Mitemps.Stop()
                TextMiTemps.Visible = False
                ' With the 1000 ms interval set when the break started, this stores the current
                ' tick, resetting the break reference together with Tps_MiTEmps.
                MemoMiTemps = Environment.TickCount + Timer_Mitemps.Interval - 1000
                Tps_MiTEmps = 0
            Else
                MsgBox("Temps réglementaire écoulé ,  la feuille de table ne prend pas en compte les prolongations")
            End If

        End If
    End Sub
End Class
