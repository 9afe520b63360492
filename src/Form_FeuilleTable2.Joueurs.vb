' Builds and maintains the grids of player buttons for the two teams: one on-court panel and one
' bench panel per side, plus officials placed in the court panel. InitTable creates the buttons
' and wires their events. A press on a button records it in MemoJouGliss as a drag source, and the
' release handler checks the drop and calls PermutteJoueurs, which moves buttons between panels
' and re-sorts them with Tri_Table. A click instead toggles the current selection in memoJprec,
' which the action buttons then act on. The exclusion list Lst2Mn_en_cours is only changed under
' its lock and is re-sorted and redisplayed after each change.
Imports System.Windows.Input

Partial Public Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Redraws every button in both panels through RefreshAff. Both loops cast each child control
    ''' to ButtonFeuille, so any other control in a panel raises an exception that is reported
    ''' through traiterreur.
    ''' </summary>
    Private Sub Raz_Table(ByRef TableJ As TableLayoutPanel, ByRef TableBanc As TableLayoutPanel)
        Try

            For Each objJoueurs As ButtonFeuille In TableJ.Controls
                objJoueurs.RefreshAff()
            Next
            For Each objJoueurs As ButtonFeuille In TableBanc.Controls
                objJoueurs.RefreshAff()
            Next
        Catch ex As Exception
            traiterreur(False, "erreur Raz_Table " & ex.StackTrace & " " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Sorts the player buttons in a panel by shirt number and lays them out again from the
    ''' top-left cell, row by row. Buttons whose typeJou does not start with "J", such as officials,
    ''' are neither collected nor moved.
    ''' </summary>
    Private Sub Tri_Table(ByRef TableJ As TableLayoutPanel)
        Try


            ' Two parallel arrays: lstN keeps the numbers in sorted order, and lstJ keeps the
            ' matching buttons at the same index. Both grow by one slot for each player kept.
            Dim lstJ() As ButtonFeuille = {}
            Dim lstN() As Integer = {}

            Dim i, j As Integer
            j = 0

            For Each objJoueurs As ButtonFeuille In TableJ.Controls
                If objJoueurs.Joueur.typeJou.Substring(0, 1) = "J" Then

                    ReDim Preserve lstJ(j)
                    ReDim Preserve lstN(j)
                    If j = 0 Then
                        lstJ(j) = objJoueurs
                        lstN(j) = objJoueurs.Joueur.numero
                    Else
                        ' Insertion step, walking back from the last sorted slot. Example with
                        ' sorted [3,5] and an incoming 4: at i=1, 5>4 so 5 shifts to slot 2; at
                        ' i=0, 3 is not greater, so 4 goes to slot 1, giving [3,4,5].
                        For i = j - 1 To 0 Step -1
                            If lstN(i) > objJoueurs.Joueur.numero Then
                                lstN(i + 1) = lstN(i)
                                lstJ(i + 1) = lstJ(i)
                            Else
                                lstJ(i + 1) = objJoueurs
                                lstN(i + 1) = objJoueurs.Joueur.numero
                                ' Setting i to -1 ends the For loop once the insertion point is
                                ' found.
                                i = -1
                            End If
                            ' When the shifting has reached slot 0, every earlier number was
                            ' greater, so the new player takes the first slot.
                            If i = 0 Then
                                lstJ(i) = objJoueurs
                                lstN(i) = objJoueurs.Joueur.numero
                            End If
                        Next
                        If i > 0 Then
                            lstJ(i) = objJoueurs
                            lstN(i) = objJoueurs.Joueur.numero
                        End If
                    End If

                    j += 1
                End If

            Next


            ' x is the row and y is the column. Each button is removed and added again at its new
            ' cell, and li/co are kept in step with that cell, because PermutteJoueurs relies on
            ' them. The column wraps when it reaches ColumnCount.
            Dim x As Integer = 0
            Dim y As Integer = 0
            For Each obj As ButtonFeuille In lstJ
                TableJ.Controls.Remove(obj)
                obj.li = x
                obj.co = y
                TableJ.Controls.Add(obj, y, x)
                y += 1
                If y >= TableJ.ColumnCount Then
                    y = 0
                    x += 1
                End If
                obj.Refresh()
            Next
            TableJ.ResumeLayout()
            TableJ.Refresh()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Counts the home (rec) and visiting (vis) players flagged EnJeu. joueur_Mouse_Off uses these
    ''' counts to refuse an eighth player on court.
    ''' </summary>
    Private Sub RecalculJouActifs()

        NbJactRec = 0
        For Each obj As selrivan.jou In FeuilleTable.joueurs_rec.listeJou
            If obj.EnJeu Then NbJactRec += 1
        Next

        NbJactVis = 0
        For Each obj As selrivan.jou In FeuilleTable.joueurs_vis.listeJou
            If obj.EnJeu Then NbJactVis += 1
        Next

    End Sub

    ''' <summary>
    ''' Empties both panels and fills them from the team lists: players go on court or on the bench
    ''' by their EnJeu flag, and officials go at the bottom-right of the court panel. Each button is
    ''' also passed to XML.MajJoueurXML.
    ''' </summary>
    Private Sub InitTable(ByRef TableJ As TableLayoutPanel, ByRef TableBanc As TableLayoutPanel)

        Try
            Dim NoeudXMl As System.Xml.XmlNode = XML.DataXMLue.FirstChild
            Dim ListeJ, ListeO As selrivan.listejoueurs
            Dim x, y, xBanc, yBanc As Integer
            Dim i As Integer
            Dim obj As ButtonFeuille
            Dim Pref, PrefO As String
            Dim Jou As selrivan.jou
            Dim ToInit As Boolean

            TableJ.Controls.Clear()
            TableBanc.Controls.Clear()

            ' The court panel's name decides the side. The second letter of the prefix (R or V) is
            ' later read back from the button name by PermutteJoueurs to find the panels it must
            ' use.
            If TableJ.Name.ToUpper = "TABLEREC" Then
                ListeJ = FeuilleTable.joueurs_rec
                Pref = "JR"
                ListeO = FeuilleTable.officiels_rec
                PrefO = "OR"
            Else
                ListeJ = FeuilleTable.joueurs_vis
                Pref = "JV"
                ListeO = FeuilleTable.officiels_vis
                PrefO = "OV"
            End If
            x = 0 : y = 0 : xBanc = 0 : yBanc = 0

            ListeJ.tri("NUM", True)
            For Each jou In ListeJ.listeJou

                ' les joueurs sans licence ne doivent pas apparaître sur le banc
                If Not IsNothing(jou.lic) Then
                    ToInit = False
                    ' When tirage_sort is set, the player whose licence matches arbitre1 or
                    ' joueur_non_tire_sort gets no button at all.
                    If FeuilleTable.tirage_sort = True Then
                        If Not IsNothing(FeuilleTable.arbitre1) Then
                            If jou.lic.LIC_ID = FeuilleTable.arbitre1.LIC_ID Then ToInit = True
                        End If
                        If Not IsNothing(FeuilleTable.joueur_non_tire_sort) Then
                            If jou.lic.LIC_ID = FeuilleTable.joueur_non_tire_sort.LIC_ID Then ToInit = True
                        End If
                    End If
                    If Not ToInit Then
                        obj = New ButtonFeuille
                        obj.Name = Pref & jou.lic.ID
                        obj.Joueur = jou
                        obj.RefreshAff()
                        AddHandler obj.ButtonSel, AddressOf joueur_click
                        AddHandler obj.ButtonSelDclick, AddressOf joueur_Dclick
                        AddHandler obj.ButtonMouseOn, AddressOf joueur_Mouse_On
                        AddHandler obj.ButtonMouseOff, AddressOf joueur_Mouse_Off
                        If jou.EnJeu Then
                            obj.li = y : obj.co = x
                            TableJ.Controls.Add(obj, x, y)
                            x += 1
                            ' Court cells fill left to right and wrap after NBCOTAB columns. For
                            ' example, with NBCOTAB = 4 the fifth court player goes to column 0 of
                            ' row 1. Bench cells wrap the same way after NBCOTABANC columns.
                            If x >= NBCOTAB Then x = 0 : y += 1

                        Else
                            obj.li = yBanc : obj.co = xBanc
                            TableBanc.Controls.Add(obj, xBanc, yBanc)
                            xBanc += 1
                            If xBanc >= NBCOTABANC Then xBanc = 0 : yBanc += 1
                        End If

                        XML.MajJoueurXML(NoeudXMl, obj)
                        obj.ContextMenuStrip = ContextMenu_Jou_2
                    End If
                End If
            Next


            ' Officials are placed from row 4, column 3, moving leftwards. After column 0 they
            ' continue at column 3 of the row above. Here x is the row and y is the column, the
            ' reverse of the player loop.
            x = 4 : y = 3
            ' The loop starts at Count - 3, so the last two entries of the officials list never
            ' get a button.
            For i = ListeO.listeJou.Count - 1 - 2 To 0 Step -1
                Jou = ListeO.listeJou(i)
                If Not IsNothing(Jou.lic) Then
                    obj = New ButtonFeuille
                    obj.Name = PrefO & Jou.lic.ID
                    obj.Joueur = Jou
                    obj.RefreshAff()
                    ' Officials only get the click handler. Without the press handler they never
                    ' become MemoJouGliss, so they cannot be dragged.
                    AddHandler obj.ButtonSel, AddressOf joueur_click
                    obj.li = x : obj.co = y
                    TableJ.Controls.Add(obj, y, x)
                    XML.MajJoueurXML(NoeudXMl, obj)
                    y -= 1
                    If y < 0 Then
                        y = 3
                        x -= 1
                    End If
                    obj.ContextMenuStrip = ContextMenu_Jou_2
                End If
            Next

            TableJ.ContextMenuStrip = ContextMenu_Joueur
            TableBanc.ContextMenuStrip = ContextMenu_Joueur

            ' Pressing on an empty area of a panel clears the drag source. Hovering over a panel
            ' acts as a drop onto that panel, which lets a player move without swapping with
            ' another.
            AddHandler TableJ.MouseDown, AddressOf joueur_Mouse_On
            AddHandler TableJ.MouseHover, AddressOf joueur_Mouse_Off
            AddHandler TableBanc.MouseDown, AddressOf joueur_Mouse_On
            AddHandler TableBanc.MouseHover, AddressOf joueur_Mouse_Off

        Catch ex As Exception
            traiterreur(False, "erreur Init Table " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    Private Sub joueur_Dclick(sender As ButtonFeuille, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Handles a button click. It either completes a pending replacement or toggles the selection,
    ''' then fires the action buttons whose shortcut key is held down during the click.
    ''' </summary>
    Private Sub joueur_click(sender As ButtonFeuille, e As EventArgs)
        Try
            Dim mnom As String

            ' Forgets the drag source so that the click is not also treated as a drag.
            MemoJouGliss = Nothing

            ' While TextBoxSup is shown, the click chooses the player for ActionSupp through
            ' ReplaceAction and closes that mode; the selection is left unchanged.
            If TextBoxSup.Visible Then
                ReplaceAction(ActionSupp, sender, RowActionSupp)
                TextBoxSup.Visible = False
                ActionSupp = Nothing
                Exit Sub
            End If

            mnom = ""
            If Not IsNothing(memoJprec) Then
                mnom = memoJprec.Name
                memoJprec.RazSel()
            End If

            ' Clicking the selected button again leaves nothing selected; clicking another button
            ' moves the selection to it.
            If mnom = sender.Name Then
                memoJprec = Nothing
            Else
                memoJprec = sender
                sender.SetSel()
            End If

            ' Keyboard comes from System.Windows.Input and reads the key state at the moment of
            ' the click. Several held keys can trigger several buttons, in the order below, each
            ' working on the selection just made.
            If Keyboard.IsKeyDown(Key.A) Or Keyboard.IsKeyDown(Key.W) Then
                ButtonArret.PerformClick()
            End If
            If Keyboard.IsKeyDown(Key.Tab) Or Keyboard.IsKeyDown(Key.LeftShift) Or Keyboard.IsKeyDown(Key.T) Then
                ButtonTir.PerformClick()
            End If
            If Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.B) Then
                ButtonBut.PerformClick()
            End If
            If Keyboard.IsKeyDown(Key.LeftAlt) Or Keyboard.IsKeyDown(Key.P) Or Keyboard.IsKeyDown(Key.D7) Then
                Button7m.PerformClick()
            End If
            If Keyboard.IsKeyDown(Key.R) Then
                ButtonDi.PerformClick()
            End If
            If Keyboard.IsKeyDown(Key.E) Or Keyboard.IsKeyDown(Key.D2) Then
                Button2mn.PerformClick()
            End If
            If Keyboard.IsKeyDown(Key.J) Then
                ButtonAvt.PerformClick()
            End If
            Exit Sub

        Catch ex As Exception
            traiterreur(False, "erreur Boutton.Click " & ex.StackTrace & " " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Puts the button in the first empty cell, scanning rows top to bottom and columns left to
    ''' right, and records that cell in li/co. If no cell is empty, the button is not added.
    ''' </summary>
    Private Sub Ajout_ButtonTable(ByRef TableJ As TableLayoutPanel, ByRef ButtonOri As ButtonFeuille)
        Dim c As Integer
        Dim l As Integer
        Dim i, j As Integer
        Dim b As Boolean

        c = TableJ.ColumnCount - 1
        l = TableJ.RowCount - 1
        b = True
        For i = 0 To l
            For j = 0 To c
                ' b turns False after the first placement, so later empty cells are skipped.
                If IsNothing(TableJ.GetControlFromPosition(j, i)) And b Then
                    ButtonOri.li = i : ButtonOri.co = j
                    TableJ.Controls.Add(ButtonOri, j, i)
                    b = False
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Exchanges a player between court and bench of the same team, or moves a single player across
    ''' when ButtonDesti is Nothing. It then re-sorts both panels and inverts the EnJeu flags.
    ''' </summary>
    Private Sub PermutteJoueurs(ByRef ButtonOri As ButtonFeuille, ByRef ButtonDesti As ButtonFeuille)

        Dim lOri As Integer
        Dim lDesti As Integer
        Dim cOri As Integer
        Dim cDesti As Integer

        Try

            If IsNothing(ButtonOri) Then Exit Sub
            ' Both cells are read before any control moves. If there is no ButtonDesti, lDesti and
            ' cDesti stay 0 and are not used.
            lOri = ButtonOri.li
            cOri = ButtonOri.co
            If Not IsNothing(ButtonDesti) Then
                lDesti = ButtonDesti.li
                cDesti = ButtonDesti.co
            End If

            ' A second name letter of "R" selects the home panels; any other letter selects the
            ' visitor panels.
            If ButtonOri.Name.Substring(1, 1) = "R" Then
                If ButtonOri.Joueur.EnJeu Then
                    ' ButtonOri is taken out first, which frees its court cell for ButtonDesti.
                    ' ButtonOri then takes the cell ButtonDesti had on the bench.
                    TableRec.Controls.Remove(ButtonOri)
                    If Not IsNothing(ButtonDesti) Then
                        ButtonDesti.li = lOri : ButtonDesti.co = cOri
                        TableRec.Controls.Add(ButtonDesti, cOri, lOri)
                        TableBancRec.Controls.Remove(ButtonDesti)

                        ButtonOri.li = lDesti : ButtonOri.co = cDesti
                        TableBancRec.Controls.Add(ButtonOri, cDesti, lDesti)

                    Else
                        ' With no partner, the player goes to the first free bench cell.
                        Ajout_ButtonTable(TableBancRec, ButtonOri)
                    End If
                Else
                    TableBancRec.Controls.Remove(ButtonOri)
                    If Not IsNothing(ButtonDesti) Then
                        ButtonDesti.li = lOri : ButtonDesti.co = cOri
                        TableBancRec.Controls.Add(ButtonDesti, cOri, lOri)
                        TableRec.Controls.Remove(ButtonDesti)

                        ButtonOri.li = lDesti : ButtonOri.co = cDesti
                        TableRec.Controls.Add(ButtonOri, cDesti, lDesti)
                    Else
                        Ajout_ButtonTable(TableRec, ButtonOri)
                    End If
                End If
                ' Re-sorting both panels puts the moved players back in number order. This
                ' overwrites the cells set above.
                Tri_Table(TableRec)
                Tri_Table(TableBancRec)
            Else
                If ButtonOri.Joueur.EnJeu Then
                    TableVis.Controls.Remove(ButtonOri)
                    If Not IsNothing(ButtonDesti) Then
                        ButtonDesti.li = lOri : ButtonDesti.co = cOri
                        TableVis.Controls.Add(ButtonDesti, cOri, lOri)
                        TableBancVis.Controls.Remove(ButtonDesti)

                        ButtonOri.li = lDesti : ButtonOri.co = cDesti
                        TableBancVis.Controls.Add(ButtonOri, cDesti, lDesti)
                    Else
                        Ajout_ButtonTable(TableBancVis, ButtonOri)
                    End If
                Else
                    TableBancVis.Controls.Remove(ButtonOri)
                    If Not IsNothing(ButtonDesti) Then
                        ButtonDesti.li = lOri : ButtonDesti.co = cOri
                        TableBancVis.Controls.Add(ButtonDesti, cOri, lOri)
                        TableVis.Controls.Remove(ButtonDesti)

                        ButtonOri.li = lDesti : ButtonOri.co = cDesti
                        TableVis.Controls.Add(ButtonOri, cDesti, lDesti)
                    Else
                        Ajout_ButtonTable(TableVis, ButtonOri)
                    End If
                End If
                Tri_Table(TableVis)
                Tri_Table(TableBancVis)

            End If
            ' The flags are inverted from the state before the move. The player that was on court
            ' becomes EnJeu = False and the partner becomes True, matching the panels they now sit
            ' in.
            If Not IsNothing(ButtonOri) Then
                If ButtonOri.Joueur.EnJeu = False Then
                    ButtonOri.Joueur.EnJeu = True
                    If Not IsNothing(ButtonDesti) Then ButtonDesti.Joueur.EnJeu = False
                Else
                    ButtonOri.Joueur.EnJeu = False
                    If Not IsNothing(ButtonDesti) Then ButtonDesti.Joueur.EnJeu = True
                End If
                ButtonOri.RefreshAff()
            End If
            If Not IsNothing(ButtonDesti) Then
                ButtonDesti.RefreshAff()
            End If
        Catch ex As Exception
            traiterreur(False, "erreur PermutteJoueurs " & ex.StackTrace & " " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Records the pressed button as the drag source. A press on a panel (not a button) clears it.
    ''' </summary>
    Private Sub joueur_Mouse_On(sender As Control, e As EventArgs)
        Try
            If TypeOf sender Is ButtonFeuille Then
                MemoJouGliss = DirectCast(sender, ButtonFeuille)
            Else
                MemoJouGliss = Nothing
            End If

        Catch ex As Exception
            traiterreur(False, "erreur joueur_Mouse_On " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Ends a drag over a button or panel. If the drop is allowed, it calls PermutteJoueurs.
    ''' Afterwards the drag source is cleared and the highlighted selection is reset, but memoJprec
    ''' is not cleared.
    ''' </summary>
    Private Sub joueur_Mouse_Off(sender As Control, e As EventArgs)
        Try
            Dim obj As ButtonFeuille = Nothing
            Dim pref As String, pref_ori As String
            Dim OK As Boolean

            If IsNothing(MemoJouGliss) Then Exit Sub
            ' The first two characters of typeJou give the kind ("J") and the side (R or V) of the
            ' dragged item.
            pref_ori = MemoJouGliss.Joueur.typeJou.Substring(0, 2)
            If TypeOf sender Is ButtonFeuille Then
                obj = DirectCast(sender, ButtonFeuille)
                pref = obj.Joueur.typeJou.Substring(0, 2)

                ' A swap is only allowed between players of the same team. It is refused when both
                ' typeJou strings are identical, or when both players are on the same side of the
                ' court/bench split. Dropping a button on itself fails these checks.
                If Not pref_ori.Substring(0, 1) = "J" Or Not pref_ori = pref Then
                    MemoJouGliss = Nothing
                    Exit Sub
                End If
                If MemoJouGliss.Joueur.typeJou = obj.Joueur.typeJou Then
                    MemoJouGliss = Nothing
                    Exit Sub
                End If

                If MemoJouGliss.Joueur.EnJeu = obj.Joueur.EnJeu Then
                    MemoJouGliss = Nothing
                    Exit Sub
                End If

                If Not IsNothing(MemoJouGliss) Then PermutteJoueurs(MemoJouGliss, obj)
            Else
                OK = True
                ' On a panel drop, the panel name must match the team, and the player must come
                ' from the opposite panel.
                Select Case sender.Name.ToUpper
                    Case "TABLEREC"
                        If Not MemoJouGliss.Joueur.typeJou.Substring(0, 2) = "JR" Then OK = False
                        If MemoJouGliss.Joueur.EnJeu Then OK = False
                        RecalculJouActifs()
                        ' The count is refreshed just before the check. With 6 players on court a
                        ' bench player may come in; with 7 on court the drop is refused.
                        If NbJactRec >= 7 Then
                            OK = False
                        End If
                    Case "TABLEBANCREC"
                        If Not MemoJouGliss.Joueur.typeJou.Substring(0, 2) = "JR" Then OK = False
                        ' The empty branch means the drop is accepted only when the player is
                        ' currently on court.
                        If MemoJouGliss.Joueur.EnJeu Then
                        Else
                            OK = False
                        End If
                    Case "TABLEVIS"
                        If Not MemoJouGliss.Joueur.typeJou.Substring(0, 2) = "JV" Then OK = False
                        If MemoJouGliss.Joueur.EnJeu Then OK = False
                        RecalculJouActifs()
                        If NbJactVis >= 7 Then
                            OK = False
                        End If
                    Case "TABLEBANCVIS"
                        If Not MemoJouGliss.Joueur.typeJou.Substring(0, 2) = "JV" Then OK = False
                        If MemoJouGliss.Joueur.EnJeu Then
                        Else
                            OK = False
                        End If
                End Select

                If OK Then
                    PermutteJoueurs(MemoJouGliss, Nothing)
                End If
            End If

            MemoJouGliss = Nothing
            If Not IsNothing(memoJprec) Then
                memoJprec.RazSel()
            End If
        Catch ex As Exception
            traiterreur(False, "erreur joueur_Mouse_Off " & ex.StackTrace & " " & ex.Message, True)
            ' The drag source is also cleared after an error, so that a later hover cannot replay
            ' a failed move.
            MemoJouGliss = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Appends the button to the exclusion list without changing its nb_2mn count. The list is then
    ''' re-sorted and shown again.
    ''' </summary>
    Private Sub AddTempoDI(BoutonJou As ButtonFeuille)
        SyncLock Lst2Mn_en_cours.SyncRoot
            ReDim Preserve Lst2Mn_en_cours(Lst2Mn_en_cours.Count)
            Lst2Mn_en_cours(Lst2Mn_en_cours.Count - 1) = BoutonJou
            TriTempo2Mn(Lst2Mn_en_cours)
            Init_Liste2Mn()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Same as AddTempoDI, except that nb_2mn goes up by one unless DI is True.
    ''' </summary>
    Private Sub AddTempo2Mn(BoutonJou As ButtonFeuille, Optional DI As Boolean = False)
        SyncLock Lst2Mn_en_cours.SyncRoot
            ReDim Preserve Lst2Mn_en_cours(Lst2Mn_en_cours.Count)
            If Not DI Then
                BoutonJou.Joueur.nb_2mn += 1
            End If
            Lst2Mn_en_cours(Lst2Mn_en_cours.Count - 1) = BoutonJou
            TriTempo2Mn(Lst2Mn_en_cours)
            Init_Liste2Mn()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes one exclusion duration off the entry for this button, without removing it from the
    ''' list. The list is re-sorted and redisplayed only if a matching entry was found.
    ''' </summary>
    Private Sub SuppTempo2Mn(BoutonJou As ButtonFeuille)
        Dim i As Integer
        Dim GestOK As Boolean = False
        SyncLock Lst2Mn_en_cours.SyncRoot
            ' The scan runs from the end and GestOK stops after the first match. So when a player
            ' appears several times, only the entry with the highest index changes.
            For i = Lst2Mn_en_cours.Count - 1 To 0 Step -1
                If Lst2Mn_en_cours(i).Name = BoutonJou.Name And GestOK = False Then
                    ' Rentree2Mn is reduced by one Duree_exclusion from the match parameters.
                    Lst2Mn_en_cours(i).Rentree2Mn -= FeuilleTable.conclusion.champ.Param.Duree_exclusion
                    GestOK = True
                End If
            Next
            If GestOK Then
                TriTempo2Mn(Lst2Mn_en_cours)
                Init_Liste2Mn()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Sorts the array with the CompareTemps comparer, passing each button itself as the key.
    ''' Because the parameter is ByRef, the caller's variable receives a new sorted array.
    ''' </summary>
    Sub TriTempo2Mn(ByRef Lst2Mn_en_cours() As ButtonFeuille)
        Dim L2 As IEnumerable(Of ButtonFeuille)
        Dim nb As Integer
        L2 = Lst2Mn_en_cours.OrderBy(Function(ButtonFeuille) ButtonFeuille, New CompareTemps())
        ' ReDim without Preserve creates a new array. L2 still enumerates the array captured by
        ' OrderBy, so copying from L2 below still sees every element.
        ReDim Lst2Mn_en_cours(L2.Count - 1)
        nb = 0
        For Each Obj As ButtonFeuille In L2
            Lst2Mn_en_cours(nb) = Obj
            nb += 1
        Next

    End Sub

    ''' <summary>
    ''' Gives a warning to the selected player unless avert is already set: the Avt marker is shown
    ''' and the action is recorded with Add_Action. The selection is cleared in both cases.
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
End Class
