' Lays out the scoresheet form's controls in proportion to its current size, against a reference
' design of 1000 by 571. It also handles three player context-menu entries. ajuste_resize first
' caps the height to the screen's working area and derives the two scale factors. It then places
' every control. When InversionEquipes is set, it exchanges the paired home and visitor controls,
' and only then sizes the player buttons inside both tables. Each menu handler takes the
' ButtonFeuille the context menu was opened on, records an action through Add_Action, clears the
' previous selection held in memoJprec, and updates that button's state or colour.
Imports System.Math
Imports SaisieFeuilleHand.FonctionsFeuille
Partial Public Class Form_FeuilleTable
    Inherits System.Windows.Forms.Form

    Public Delegate Sub TempoDelegate()
    Public Delegate Sub TempoMiTempsDelegate()
    Public Delegate Sub TempoToutDelegate()
    Public Delegate Sub Timer_RegleTempsDelegate()

#Region "     DECLARATION"

    ''' <summary>
    ''' Every position and size here is a reference coordinate times Zx or Zy. For example, a 1500
    ''' by 857 form gives Zx = 1.5 and Zy ≈ 1.5009, so TableRec becomes 705 by 375 and sits at left
    ''' 18, top 150. The Double results are converted implicitly to Integer.
    ''' </summary>
    Private Sub ajuste_resize()
        Dim H1 As Integer = Me.Height
        ' The height is clamped before Zy is computed, so the layout is scaled to the height the
        ' form actually keeps.
        If H1 > My.Computer.Screen.WorkingArea.Height Then Me.Height = My.Computer.Screen.WorkingArea.Height

        Dim Zx As Double
        Dim Zy As Double
        Zx = Me.Width / 1000
        Zy = Me.Height / 571

        TableRec.Size = New Size(470 * Zx, 250 * Zy)
        TableVis.Size = New Size(470 * Zx, 250 * Zy)
        TableVis.Left = 498 * Zx
        TableRec.Left = 12 * Zx
        TableRec.Top = 100 * Zy
        TableVis.Top = TableRec.Top

        TextEquRec.Size = New Size(400 * Zx, 29 * Zy)
        TextEquVis.Size = New Size(400 * Zx, 29 * Zy)

        TextEquRec.Left = 82 * Zx
        TextEquVis.Left = 494 * Zx
        PicturePerA.Size = New Size(26 * Zx, 26 * Zy)
        PicturePerB.Size = New Size(26 * Zx, 26 * Zy)
        PicturePerA.Left = 82 * Zx
        PicturePerB.Left = 494 * Zx

        LabelCodeRenc.Size = New Size(92 * Zx, 17 * Zy)
        LabelCodeRenc.Left = 896 * Zx

        Nb_TTOR.Size = New Size(18 * Zx, 17 * Zy)
        Nb_TTOR.Left = 2 * Zx
        Nb_TTOR.Top = 25 * Zy
        Nb_TTOV.Size = New Size(18 * Zx, 17 * Zy)
        Nb_TTOV.Left = 968 * Zx
        Nb_TTOV.Top = 25 * Zy

        ButtonTTOR.Size = New Size(72 * Zx, 22 * Zy)
        ButtonTTOR.Left = 18 * Zx
        ButtonTTOR.Top = 18 * Zy
        ButtonTTOV.Size = ButtonTTOR.Size
        ButtonTTOV.Left = 895 * Zx
        ButtonTTOV.Top = ButtonTTOR.Top

        LabPeriode.Size = New Size(60 * Zx, 17 * Zy)
        LabPeriode.Left = 93 * Zx
        LabPeriode.Top = 27 * Zy

        PictureBoxSens.Size = New Size(30 * Zx, 30 * Zy)
        PictureBoxSens.Left = 269 * Zx
        PictureBoxSens.Top = 31 * Zy

        TextTemps.Size = New Size(119 * Zx, 40 * Zy)
        ButtonStart.Size = New Size(112 * Zx, 37 * Zy)
        TextTemps.Left = 149 * Zx
        TextTemps.Top = LabPeriode.Top
        ButtonStart.Left = 305 * Zx
        ButtonStart.Top = ButtonTTOR.Top

        TextMiTemps.Size = New Size(119 * Zx, 40 * Zy)
        TextMiTemps.Left = 585 * Zx
        TextMiTemps.Top = LabPeriode.Top
        TextTTO.Size = New Size(64 * Zx, 40 * Zy)
        TextTTO.Left = 830 * Zx
        TextTTO.Top = ButtonTTOV.Top

        TextScoreRec.Size = New Size(59 * Zx, 40 * Zy)
        TextScoreVis.Size = New Size(59 * Zx, 40 * Zy)
        TextScoreRec.Left = 423 * Zx
        TextScoreRec.Top = LabPeriode.Top
        TextScoreVis.Left = 498 * Zx
        TextScoreVis.Top = LabPeriode.Top

        Button_TMA.Size = New Size(72 * Zx, 26 * Zy)
        Button_TMA.Left = 18 * Zx
        Button_TMA.Top = 44 * Zy

        JoueurSuspRec.Size = New Size(400 * Zx, 26 * Zy)
        JoueurSuspRec.Left = 10 * Zx
        JoueurSuspRec.Top = 70 * Zy
        JoueurSuspVis.Size = New Size(400 * Zx, 26 * Zy)
        JoueurSuspVis.Left = 567 * Zx
        JoueurSuspVis.Top = JoueurSuspRec.Top
        Tps2mnRec.Size = New Size(66 * Zx, 29 * Zy)
        Tps2mnRec.Left = 416 * Zx
        Tps2mnRec.Top = JoueurSuspRec.Top
        Tps2mnVis.Size = New Size(66 * Zx, 29 * Zy)
        Tps2mnVis.Left = 498 * Zx
        Tps2mnVis.Top = JoueurSuspRec.Top

        ButtonAnnul.Size = New Size(81 * Zx, 37 * Zy)
        ButtonAvt.Size = ButtonAnnul.Size
        Button2mn.Size = ButtonAnnul.Size
        ButtonDi.Size = New Size(101 * Zx, 37 * Zy)
        ButtonDiR.Size = ButtonDi.Size
        ButtonBut.Size = ButtonAnnul.Size
        Button7m.Size = ButtonAnnul.Size
        ButtonTir.Size = ButtonAnnul.Size
        ButtonArret.Size = ButtonAnnul.Size
        ButtonMedical.Size = ButtonAnnul.Size

        ButtonAnnul.Top = 354 * Zy
        ButtonAvt.Top = ButtonAnnul.Top
        Button2mn.Top = ButtonAnnul.Top
        ButtonDi.Top = ButtonAnnul.Top
        ButtonDiR.Top = ButtonDi.Top
        ButtonBut.Top = ButtonAnnul.Top
        Button7m.Top = ButtonAnnul.Top
        ButtonTir.Top = ButtonAnnul.Top
        ButtonArret.Top = ButtonAnnul.Top
        ButtonMedical.Top = ButtonAnnul.Top

        ButtonAnnul.Left = 12 * Zx
        ButtonAvt.Left = 102 * Zx
        Button2mn.Left = 192 * Zx
        ButtonDi.Left = 302 * Zx
        ButtonDiR.Left = 412 * Zx
        ButtonBut.Left = 522 * Zx
        Button7m.Left = 612 * Zx
        ButtonTir.Left = 702 * Zx
        ButtonArret.Left = 792 * Zx
        ButtonMedical.Left = 882 * Zx

        DataGridViewActions.Left = 42 * Zx
        ' The grid starts right under the action-button row. At the reference size, top = 354 + 37
        ' = 391 and height = 571 - 391 - 50 = 130. A much shorter form could make this height zero
        ' or negative.
        DataGridViewActions.Top = ButtonAnnul.Top + ButtonAnnul.Height
        DataGridViewActions.Size = New Size(920 * Zx, Me.Height - DataGridViewActions.Top - 50)

        ' This runs after all positioning, so each exchange starts from the unswapped layout
        ' computed above. After every PermutteControles call, the fields are reassigned from CPA
        ' and CPB. Any change the call makes to those variables therefore carries over to the
        ' form's fields, and later code such as the table loops below works on them.
        If InversionEquipes Then
            'permutter les tableaux
            Dim CPA As Control = TableRec
            Dim CPB As Control = TableVis
            PermutteControles(CPA, CPB)
            TableVis = CPB
            TableRec = CPA
            'permutter les nom d'equipe
            CPA = TextEquRec
            CPB = TextEquVis
            PermutteControles(CPA, CPB)
            TextEquVis = CPB
            TextEquRec = CPA
            'Les 2 minutes
            CPA = JoueurSuspRec
            CPB = JoueurSuspVis
            PermutteControles(CPA, CPB)
            JoueurSuspVis = CPB
            JoueurSuspRec = CPA
            CPA = Tps2mnRec
            CPB = Tps2mnVis
            PermutteControles(CPA, CPB)
            Tps2mnVis = CPB
            Tps2mnRec = CPA

            'permutter les scores
            CPA = TextScoreRec
            CPB = TextScoreVis
            PermutteControles(CPA, CPB)
            TextScoreVis = CPB
            TextScoreRec = CPA
            'permutter les TTO
            CPA = ButtonTTOR
            CPB = ButtonTTOV
            PermutteControles(CPA, CPB)
            ButtonTTOV = CPB
            ButtonTTOR = CPA
            'permutter les Compteur de TTO
            CPA = Nb_TTOR
            CPB = Nb_TTOV
            PermutteControles(CPA, CPB)
            Nb_TTOV = CPB
            Nb_TTOR = CPA
            'permutter les numeros generique des joueurs
            CPA = PicturePerA
            CPB = PicturePerB
            PermutteControles(CPA, CPB)
            PicturePerB = CPB
            PicturePerA = CPA

        End If
        ' TableRec
        For Each BT As ButtonFeuille In TableRec.Controls
            BT.Size = New System.Drawing.Size(TableRec.Width / 4.05, TableRec.Height / 5.05)
        Next
        'TableVis
        For Each BT As ButtonFeuille In TableVis.Controls
            BT.Size = New System.Drawing.Size(TableVis.Width / 4.05, TableVis.Height / 5.05)

        Next

    End Sub


    ''' <summary>
    ''' Every resize recomputes the whole layout from scratch, so no state from the previous size is
    ''' kept.
    ''' </summary>
    Private Sub Form_FeuilleTable_Resize(sender As Object, e As EventArgs)
        ajuste_resize()
    End Sub


    ''' <summary>
    ''' Toggles a player's goalkeeper flag and records the matching action.
    ''' </summary>
    Private Sub Menu_Jou_Gardien_Click(sender As Object, e As EventArgs) Handles Menu_Jou_Gardien.Click
        Dim Bt As ButtonFeuille
        Try

            ' This is late-bound. The sender's owner is the context menu, and sourcecontrol is the
            ' control it was opened on. If that control is not a ButtonFeuille, the conversion
            ' throws and the Catch reports it.
            Bt = sender.owner.sourcecontrol
            If Not IsNothing(Bt) Then
                If Bt.Name.Substring(0, 1).ToUpper = "J" Then
                    ' The action is chosen from the flag before it is flipped below. A current
                    ' goalkeeper records passGardien, and any other player records
                    ' determinegardien.
                    If Bt.Joueur.gardien = True Then
                        Add_Action(Bt, TypeAction.passGardien)
                    Else
                        Add_Action(Bt, TypeAction.determinegardien)
                    End If

                End If
            End If
            If Not IsNothing(memoJprec) Then memoJprec.RazSel()
            ' If Bt is Nothing, reading its name throws here, and the error goes to traiterreur
            ' instead of failing silently.
            Select Case Bt.Name.Substring(0, 1)
                Case "J"
                    Bt.Joueur.gardien = Not Bt.Joueur.gardien
                    If Bt.Name.Substring(0, 2) = "JR" Then 'equipe receptrice
                    End If
                    If Bt.Name.Substring(0, 2) = "JV" Then 'equipe visiteur
                    End If
                    ' RefreshAff is called after the flag changes, so the button shows the new
                    ' goalkeeper state.
                    Bt.RefreshAff()
            End Select
        Catch ex As Exception
            traiterreur(False, "Erreur  Menu_Jou_Gardien.Click :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)

        End Try
    End Sub

    ''' <summary>
    ''' Records a temporary exclusion for the player and colours the button by team.
    ''' </summary>
    Private Sub Menu_Jou_Ejou_Click(sender As Object, e As EventArgs) Handles Menu_Jou_Ejou.Click
        Dim Bt As ButtonFeuille
        Try
            Bt = sender.owner.sourcecontrol
            If Not IsNothing(Bt) Then
                If Bt.Name.Substring(0, 1).ToUpper = "J" Then
                    ' The action is recorded before the colour changes, so the button only changes
                    ' after Add_Action returns without an error.
                    Add_Action(Bt, TypeAction.exclusiontemporaire)
                End If
            End If
            If Not IsNothing(memoJprec) Then memoJprec.RazSel()
            Select Case Bt.Name.Substring(0, 1)
                Case "J"
                    If Bt.Name.Substring(0, 2) = "JR" Then 'equipe receptrice
                        ' Receiving-team players turn light blue and visitor players light pink.
                        ' Other names keep their colour.
                        Bt.BackColor = Color.LightBlue
                    End If
                    If Bt.Name.Substring(0, 2) = "JV" Then 'equipe visiteur
                        Bt.BackColor = Color.LightPink
                    End If
            End Select
        Catch ex As Exception
            traiterreur(False, "Erreur   Menu_Jou_Ejou_Click.Click :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)

        End Try
    End Sub

    ''' <summary>
    ''' Records the end of a temporary exclusion and resets the button to white for either team.
    ''' </summary>
    Private Sub Menu_Jou_Sjou_Click(sender As Object, e As EventArgs) Handles Menu_Jou_Sjou.Click
        Dim Bt As ButtonFeuille
        Try
            Bt = sender.owner.sourcecontrol
            If Not IsNothing(Bt) Then
                If Bt.Name.Substring(0, 1).ToUpper = "J" Then
                    Add_Action(Bt, TypeAction.finexclusiontemporaire)
                End If
            End If
            If Not IsNothing(memoJprec) Then memoJprec.RazSel()
            Select Case Bt.Name.Substring(0, 1)
                Case "J"
                    ' This undoes the team colour set by Menu_Jou_Ejou_Click. It checks only the
                    ' first letter, so both JR and JV buttons return to white.
                    Bt.BackColor = Color.White
            End Select
        Catch ex As Exception
            ' The report carries the stack trace and the exception message joined by a line break,
            ' using the same pattern as the other two handlers.
            traiterreur(False, "Erreur   Menu_Jou_Sjou_Click.Click :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)

        End Try
    End Sub

#End Region

End Class
