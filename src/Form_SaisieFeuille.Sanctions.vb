' Partial form code that reacts to the sanction checkboxes in the two team grids, TableRec for the
' "R" side and TableVis for the "V" side, and copies each change into the matching entry of
' FeuilleEdite's player or official list. Each handler splits the sender's name, such as "R_5", on
' the underscore: the prefix picks the team, and the number n gives both the grid row (n + 1) and
' the list index. Rows up to NBJOUEURS map to joueurs_* at index n − 1, and later rows map to
' officiels_* at index n − NBJOUEURS − 1. Chgt_DIR also edits the referee report text through
' Teste_Rapport and Efface_Rapport_Arb. Every list write happens inside SyncLock on that list's
' SyncRoot.
Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles a checkbox that raises a player's count of two-minute suspensions from 2 to 3. When
    ''' it is checked, the handler also checks the boxes in columns 15 and 16 of the same row, so a
    ''' third suspension always comes with the first two marked.
    ''' </summary>
    Private Sub Chgt_2mn3(sender As System.Object, e As System.EventArgs)
        ' While VerrouilleMaj is set, the handler does nothing, so checkbox changes made in that
        ' state never reach FeuilleEdite.
        If VerrouilleMaj Then Exit Sub

        Dim a() As String
        ' The handler relies on late binding (sender.Name) and on the control name having the form
        ' "prefix_number". A name without an underscore makes a(1) fail.
        a = sender.Name.Split("_")

        ' Only the "R" and "V" prefixes are handled, and this handler only touches the player
        ' lists. Names with any other prefix are ignored.
        If a(0) = "R" Then
            SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                If CType(sender, CheckBox).Checked Then
                    ' The grid row is n + 1, because the table's first row sits above the players.
                    ' For "R_4", this reaches row 5 and list entry 3.
                    CType(TableRec.GetControlFromPosition(15, CDbl(a(1)) + 1), CheckBox).Checked = True
                    CType(TableRec.GetControlFromPosition(16, CDbl(a(1)) + 1), CheckBox).Checked = True
                    FeuilleEdite.joueurs_rec.listeJou((CDbl(a(1))) - 1).nb_2mn = 3
                Else
                    ' Unchecking sets the count back to 2, not 0. Columns 15 and 16 are left
                    ' checked.
                    FeuilleEdite.joueurs_rec.listeJou((CDbl(a(1))) - 1).nb_2mn = 2
                End If
            End SyncLock
        End If

        If a(0) = "V" Then
            SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                If CType(sender, CheckBox).Checked Then
                    CType(TableVis.GetControlFromPosition(15, CDbl(a(1)) + 1), CheckBox).Checked = True
                    CType(TableVis.GetControlFromPosition(16, CDbl(a(1)) + 1), CheckBox).Checked = True
                    FeuilleEdite.joueurs_vis.listeJou((CDbl(a(1))) - 1).nb_2mn = 3
                Else
                    FeuilleEdite.joueurs_vis.listeJou((CDbl(a(1))) - 1).nb_2mn = 2
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Adds a report line for a person whose rapport flag is set. It also ticks the report checkbox
    ''' and brings the report tab into view.
    ''' </summary>
    Private Sub Teste_Rapport(JouOff As selrivan.jou)

        ' Nothing happens unless rapport is already True, so callers must set the flag before
        ' calling.
        If JouOff.rapport Then
            If Not (Check_Rapport_Arb.Checked) Then
                Check_Rapport_Arb.Checked = True
            End If

            With JouOff
                ' Any exception raised while building the line, for example when reading
                ' .lic.AffNom_Club, is swallowed. In that case no line is added, but the tab still
                ' switches.
                Try
                    Text_Rapport_Arb.Text &= "Disqualification Immédiate avec Rapport " & .lic.AffNom_Club & vbCrLf
                Catch ex As Exception
                End Try
            End With

            ' TabPages(3) is the fourth tab, where Text_Rapport_Arb is shown.
            TabControlOnglet.SelectedTab = TabControlOnglet.TabPages(3)
            Text_Rapport_Arb.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Removes the report lines for this person, in both the plain form and the "avec Rapport"
    ''' form. The tab switches only when a line was actually found.
    ''' </summary>
    Private Sub Efface_Rapport_Arb(JouOff As selrivan.jou)

        Dim txt As String

        With JouOff
            ' The text must match the appended line character for character, including the
            ' trailing vbCrLf, or it will not be found.
            txt = "Disqualification Immédiate " & .lic.AffNom_Club & vbCrLf
        End With

        If Text_Rapport_Arb.Text.IndexOf(txt) >= 0 Then
            ' Replace removes every occurrence, so duplicate lines for the same person all go.
            Text_Rapport_Arb.Text = Text_Rapport_Arb.Text.Replace(txt, "")
            TabControlOnglet.SelectedTab = TabControlOnglet.TabPages(3)
            Text_Rapport_Arb.Focus()
        End If

        txt = "Disqualification Immédiate avec Rapport " & JouOff.lic.AffNom_Club & vbCrLf

        If Text_Rapport_Arb.Text.IndexOf(txt) >= 0 Then
            Text_Rapport_Arb.Text = Text_Rapport_Arb.Text.Replace(txt, "")
            TabControlOnglet.SelectedTab = TabControlOnglet.TabPages(3)
            Text_Rapport_Arb.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Handles the disqualification checkbox. It writes disqal for the player or official on that
    ''' row, unless column 19 of the same row is checked.
    ''' </summary>
    Private Sub Chgt_DI(sender As System.Object, e As System.EventArgs)
        If VerrouilleMaj Then Exit Sub

        Dim a() As String
        a = sender.Name.Split("_")

        ' Any prefix other than "R" is treated as the "V" table here.
        Dim TableEquipe As TableLayoutPanel = If(a(0) = "R", TableRec, TableVis)

        ' When column 19 is checked, the sender is forced back to checked and nothing is written.
        ' This keeps the disqualification from being cleared while that box is set.
        If CType(TableEquipe.GetControlFromPosition(19, CDbl(a(1)) + 1), CheckBox).Checked = True Then
            sender.Checked = True
        Else
            Dim decalage As Integer

            ' Rows beyond NBJOUEURS belong to officials. The first official row, n = NBJOUEURS +
            ' 1, maps to index 0.
            If CDbl(a(1)) > NBJOUEURS Then
                decalage = NBJOUEURS + 1

                If sender.checked Then
                    If a(0) = "R" Then
                        SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                        End SyncLock
                    Else
                        SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                        End SyncLock
                    End If
                Else
                    If a(0) = "R" Then
                        SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                        End SyncLock
                    Else
                        SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                        End SyncLock
                    End If
                End If

                If a(0) = "R" Then
                    SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                        ' a(1) is a string, and subtracting the offset depends on implicit numeric
                        ' conversion.
                        FeuilleEdite.officiels_rec.listeJou(a(1) - decalage).disqal = sender.checked
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                        FeuilleEdite.officiels_vis.listeJou(a(1) - decalage).disqal = sender.checked
                    End SyncLock
                End If
            Else
                ' Player rows start at n = 1, so the offset of 1 gives a zero-based index.
                decalage = 1

                If sender.checked Then
                    If a(0) = "R" Then
                        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                        End SyncLock
                    Else
                        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                        End SyncLock
                    End If
                Else
                    If a(0) = "R" Then
                        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                        End SyncLock
                    Else
                        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                        End SyncLock
                    End If
                End If

                If a(0) = "R" Then
                    SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                        ' disqal follows the checkbox state, so unchecking clears it.
                        FeuilleEdite.joueurs_rec.listeJou(a(1) - decalage).disqal = sender.checked
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                        FeuilleEdite.joueurs_vis.listeJou(a(1) - decalage).disqal = sender.checked
                    End SyncLock
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles the disqualification-with-report checkbox. It sets rapport and disqal to the
    ''' checkbox state, updates the report text, and toggles whether column 18 of the same row can
    ''' be edited.
    ''' </summary>
    Private Sub Chgt_DIR(sender As System.Object, e As System.EventArgs)
        If VerrouilleMaj Then Exit Sub

        Dim a() As String
        a = sender.Name.Split("_")

        ' As in Chgt_DI, rows past NBJOUEURS address officiels_* with offset NBJOUEURS + 1, and
        ' other rows address joueurs_* with offset 1.
        If CDbl(a(1)) > NBJOUEURS Then
            Dim decalage As Integer
            decalage = NBJOUEURS + 1

            If sender.checked Then
                If a(0) = "R" Then
                    SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                        ' While this box is checked, the column 18 checkbox on the row is
                        ' disabled. Unchecking re-enables it.
                        CType(TableRec.GetControlFromPosition(18, CDbl(a(1)) + 1), CheckBox).Enabled = False
                        ' rapport must be True before Teste_Rapport runs, because that method adds
                        ' nothing when the flag is False.
                        FeuilleEdite.officiels_rec.listeJou(a(1) - decalage).rapport = True
                        Teste_Rapport(FeuilleEdite.officiels_rec.listeJou(a(1) - decalage))
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                        CType(TableVis.GetControlFromPosition(18, CDbl(a(1)) + 1), CheckBox).Enabled = False
                        FeuilleEdite.officiels_vis.listeJou(a(1) - decalage).rapport = True
                        Teste_Rapport(FeuilleEdite.officiels_vis.listeJou(a(1) - decalage))
                    End SyncLock
                End If
            Else
                If a(0) = "R" Then
                    SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                        CType(TableRec.GetControlFromPosition(18, CDbl(a(1)) + 1), CheckBox).Enabled = True
                        FeuilleEdite.officiels_rec.listeJou(a(1) - decalage).rapport = False
                        ' Removes the report lines that Teste_Rapport may have added for this
                        ' person.
                        Efface_Rapport_Arb(FeuilleEdite.officiels_rec.listeJou(a(1) - decalage))
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                        CType(TableVis.GetControlFromPosition(18, CDbl(a(1)) + 1), CheckBox).Enabled = True
                        FeuilleEdite.officiels_vis.listeJou(a(1) - decalage).rapport = False
                        Efface_Rapport_Arb(FeuilleEdite.officiels_vis.listeJou(a(1) - decalage))
                    End SyncLock
                End If
            End If

            ' disqal is written after the report handling and mirrors this checkbox, so unchecking
            ' it clears disqal as well.
            If a(0) = "R" Then
                SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                    FeuilleEdite.officiels_rec.listeJou(a(1) - decalage).disqal = sender.checked
                End SyncLock
            Else
                SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                    FeuilleEdite.officiels_vis.listeJou(a(1) - decalage).disqal = sender.checked
                End SyncLock
            End If
        Else
            ' Player branch: it repeats the official branch above against joueurs_rec and
            ' joueurs_vis, using index n − 1.
            Dim decalage As Integer
            decalage = 1

            If sender.checked Then
                If a(0) = "R" Then
                    SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                        CType(TableRec.GetControlFromPosition(18, CDbl(a(1)) + 1), CheckBox).Enabled = False
                        FeuilleEdite.joueurs_rec.listeJou(a(1) - decalage).rapport = True
                        Teste_Rapport(FeuilleEdite.joueurs_rec.listeJou(a(1) - decalage))
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                        CType(TableVis.GetControlFromPosition(18, CDbl(a(1)) + 1), CheckBox).Enabled = False
                        FeuilleEdite.joueurs_vis.listeJou(a(1) - decalage).rapport = True
                        Teste_Rapport(FeuilleEdite.joueurs_vis.listeJou(a(1) - decalage))
                    End SyncLock
                End If
            Else
                If a(0) = "R" Then
                    SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                        CType(TableRec.GetControlFromPosition(18, CDbl(a(1)) + 1), CheckBox).Enabled = True
                        FeuilleEdite.joueurs_rec.listeJou(a(1) - decalage).rapport = False
                        Efface_Rapport_Arb(FeuilleEdite.joueurs_rec.listeJou(a(1) - decalage))
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                        CType(TableVis.GetControlFromPosition(18, CDbl(a(1)) + 1), CheckBox).Enabled = True
                        FeuilleEdite.joueurs_vis.listeJou(a(1) - decalage).rapport = False
                        Efface_Rapport_Arb(FeuilleEdite.joueurs_vis.listeJou(a(1) - decalage))
                    End SyncLock
                End If
            End If

            ' The same final write of disqal as in the official branch, here for the player entry.
            If a(0) = "R" Then
                SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                    FeuilleEdite.joueurs_rec.listeJou(a(1) - decalage).disqal = sender.checked
                End SyncLock
            Else
                SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                    FeuilleEdite.joueurs_vis.listeJou(a(1) - decalage).disqal = sender.checked
                End SyncLock
            End If
        End If
    End Sub

End Class
