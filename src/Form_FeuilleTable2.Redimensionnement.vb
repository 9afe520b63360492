' Keeps the sheet form's layout proportional to its starting size and handles the right-click
' menus on player buttons and team labels. On a resize, the form is first capped to the screen
' working area. Each control recorded in ListeControles is then rescaled from its original
' geometry through ControleSize, paired home and visitor controls go through PermutteControles
' when InversionEquipes is set, and player buttons are sized to tile their tables. The menu
' handlers find the right-clicked control through the menu's SourceControl, record an action with
' Add_Action, clear the previous selection held in memoJprec and refresh the button.
Partial Public Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

#Region "variables"
    Public Delegate Sub TempoDelegate()
    Public Delegate Sub TempoMiTempsDelegate()
    Public Delegate Sub TempoToutDelegate()
    Public Delegate Sub Timer_RegleTempsDelegate()

#End Region

#Region "Redimensionnement"

    ''' <summary>
    ''' Ratios are taken against WidthInit and HeightInit, not the previous size, so repeated
    ''' resizes never accumulate rounding error.
    ''' </summary>
    Private Sub ajuste_resize()
        Dim rapw, raph As Single

        ' Capping comes before the ratios, so a form stretched beyond the screen is scaled as if
        ' it were exactly screen-sized.
        If Me.Height > My.Computer.Screen.WorkingArea.Height Then
            Me.Height = My.Computer.Screen.WorkingArea.Height
        End If

        If Me.Width > My.Computer.Screen.WorkingArea.Width Then
            Me.Width = My.Computer.Screen.WorkingArea.Width
        End If

        ' Example: with WidthInit 800 and a width of 1200, rapw is 1.5, so a control first at Left
        ' 100 and Width 200 moves to 150 and widens to 300.
        rapw = Me.Width / WidthInit
        raph = Me.Height / HeightInit

        For i = 0 To ListeControles.Count - 1
            ListeControles(i).AjusteResize(rapw, raph)
        Next

        ' Scaling has just put every listed control back at its original-scaled spot, so the pairs
        ' must go through PermutteControles again on every resize while inversion is active.
        If InversionEquipes Then
            PermutteControles(TableRec, TableVis)
            PermutteControles(TableBancRec, TableBancVis)

            PermutteControles(TextEquRec, TextEquVis)
            PermutteControles(JoueurSuspRec, JoueurSuspVis)
            PermutteControles(Tps2mnRec, Tps2mnVis)
            PermutteControles(TextScoreRec, TextScoreVis)
            PermutteControles(ButtonTTOR, ButtonTTOV)
            PermutteControles(Nb_TTOR, Nb_TTOV)

            PermutteControles(PicturePerA, PicturePerB)

        End If

        ' Every child must be a ButtonFeuille, or the loop cast throws. Divisors just above 4 and
        ' 5 leave a small margin so a four-by-five grid fits: a 405-pixel-wide table gives
        ' 100-pixel buttons. The bench tables use two columns and eight rows the same way.
        For Each BtJoueur As ButtonFeuille In TableRec.Controls
            BtJoueur.Size = New Drawing.Size(TableRec.Width / 4.05, TableRec.Height / 5.05)
        Next
        For Each BtJoueur As ButtonFeuille In TableBancRec.Controls
            BtJoueur.Size = New Drawing.Size(TableBancRec.Width / 2.05, TableBancRec.Height / 8.05)
        Next
        For Each BtJoueur As ButtonFeuille In TableVis.Controls
            BtJoueur.Size = New Drawing.Size(TableVis.Width / 4.05, TableVis.Height / 5.05)
        Next
        For Each BtJoueur As ButtonFeuille In TableBancVis.Controls
            BtJoueur.Size = New Drawing.Size(TableBancVis.Width / 2.05, TableBancVis.Height / 8.05)
        Next

    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only once it is attached with AddHandler.
    ''' </summary>
    Private Sub Form_FeuilleTable_Resize(sender As Object, e As EventArgs)
        ajuste_resize()
    End Sub

#End Region

#Region "Menu Clic Droit Buttons Joueurs "

    ''' <summary>
    ''' Changer Joueur --> Gardien
    ''' </summary>
    Private Sub Menu_Jou_Gardien_Click(sender As Object, e As EventArgs) Handles Menu_Jou_Gardien.Click
        Try
            ' The sender is the menu item, its Owner is the context menu, and SourceControl is the
            ' control that was right-clicked. These members are resolved late-bound at run time.
            Dim MaControl As ButtonFeuille = CType(sender.owner.sourcecontrol, ButtonFeuille)

            'ancienne methode
            If Not IsNothing(MaControl) Then
                If MaControl.Name.Substring(0, 1).ToUpper = "J" Then
                    ' The recorded action type reflects the goalkeeper flag before it is flipped
                    ' below.
                    If MaControl.Joueur.gardien Then
                        Add_Action(MaControl, Actions_Feuilles_type.Gardien)
                    Else
                        Add_Action(MaControl, Actions_Feuilles_type.Joueur)
                    End If
                End If
            End If

            If Not IsNothing(memoJprec) Then
                memoJprec.RazSel()
            End If

            Dim NomJ As String = MaControl.Name.Substring(0, 1)
            ' This test is case-sensitive, unlike the one above, so only a name starting with an
            ' uppercase J flips the flag.
            If MaControl.Name.Substring(0, 1) = "J" Then
                MaControl.Joueur.gardien = Not MaControl.Joueur.gardien
                MaControl.RefreshAff()
            End If

        Catch ex As Exception
            ' Errors are reported through traiterreur with the stack trace and message rather than
            ' being rethrown.
            traiterreur(False, "Erreur  Menu_Jou_Gardien.Click :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Exclu joueur du jeu
    ''' </summary>
    Private Sub Menu_Jou_Ejou_Click(sender As Object, e As EventArgs) Handles Menu_Jou_Ejou.Click
        Try
            Dim MaControl As ButtonFeuille = CType(sender.owner.sourcecontrol, ButtonFeuille)

            'ancienne methode
            If Not IsNothing(MaControl) Then
                If MaControl.Name.Substring(0, 1).ToUpper = "J" Then
                    Add_Action(MaControl, Actions_Feuilles_type.Suspendu)
                End If
            End If

            If Not IsNothing(memoJprec) Then
                memoJprec.RazSel()
            End If
            Dim NomJ As String = MaControl.Name.Substring(0, 1)
            If MaControl.Name.Substring(0, 1) = "J" Then
                MaControl.RefreshAff()
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur   Menu_Jou_Ejou_Click.Click :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the exclusion handler, but records a Suspendu_Temps action; no player flag
    ''' changes here, only the display is refreshed.
    ''' </summary>
    Private Sub Menu_Jou_Sjou_Click(sender As Object, e As EventArgs) Handles Menu_Jou_Sjou.Click
        Try
            Dim MaControl As ButtonFeuille = CType(sender.owner.sourcecontrol, ButtonFeuille)

            If Not IsNothing(MaControl) Then
                If MaControl.Name.Substring(0, 1).ToUpper = "J" Then
                    Add_Action(MaControl, Actions_Feuilles_type.Suspendu_Temps)
                End If
            End If

            If Not IsNothing(memoJprec) Then
                memoJprec.RazSel()
            End If
            Dim NomJ As String = MaControl.Name.Substring(0, 1)
            If MaControl.Name.Substring(0, 1) = "J" Then
                MaControl.RefreshAff()
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur   Menu_Jou_Sjou_Click.Click :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

#End Region

#Region "Menu Clic Droit Table buttons joueurs"

    ''' <summary>
    ''' Sortie tous les joueurs en jeu
    ''' </summary>
    Private Sub NouvelleEquipeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NouvelleEquipeToolStripMenuItem.Click
        Try
            ' The right-clicked label decides the team: TextEquRec empties the home field table
            ' and TextEquVis the visitor one.
            If (sender.Owner.SourceControl.name = "TextEquRec") Then
                ' The loop runs backwards because removing a control shifts the indices of the
                ' ones after it; a forward loop would skip buttons.
                For i As Int32 = TableRec.Controls.Count - 1 To 0 Step -1
                    Dim BtJ As ButtonFeuille = CType(TableRec.Controls.Item(i), ButtonFeuille)
                    If Not IsNothing(BtJ) Then
                        Dim X As Int32 = BtJ.li
                        Dim Y As Int32 = BtJ.co
                    End If
                    ' The second character of the name marks the team, and only players currently
                    ' in play move.
                    If BtJ.Name.Substring(1, 1) = "R" AndAlso BtJ.Joueur.EnJeu Then
                        'on retire le boutton
                        TableRec.Controls.Remove(BtJ)
                        'on replace au Banc
                        BtJ.Joueur.EnJeu = False
                        Ajout_ButtonTable(TableBancRec, BtJ)
                        'on redelegue
                        BtJ.RefreshAff()
                    End If
                Next
                ' Both tables are sorted once, after all moves, rather than on each removal.
                Tri_Table(TableRec)
                Tri_Table(TableBancRec)
            End If

            If (sender.Owner.SourceControl.name = "TextEquVis") Then
                For i As Int32 = TableVis.Controls.Count - 1 To 0 Step -1
                    Dim BtJ As ButtonFeuille = CType(TableVis.Controls.Item(i), ButtonFeuille)
                    If Not IsNothing(BtJ) Then
                        Dim X As Int32 = BtJ.li
                        Dim Y As Int32 = BtJ.co
                    End If
                    If BtJ.Name.Substring(1, 1) = "V" AndAlso BtJ.Joueur.EnJeu Then
                        'on retire le boutton
                        TableVis.Controls.Remove(BtJ)
                        'on replace au Banc
                        BtJ.Joueur.EnJeu = False
                        Ajout_ButtonTable(TableBancVis, BtJ)
                        'on redelegue
                        BtJ.RefreshAff()
                    End If
                Next
                Tri_Table(TableVis)
                Tri_Table(TableBancVis)
            End If

        Catch ex As Exception
            traiterreur(False, "erreur PermutteJoueurs " & ex.StackTrace & " " & ex.Message, True)
        End Try

    End Sub

#End Region

End Class

''' <summary>
''' Stores a control's size and position at construction so it can later be placed from those fixed
''' originals times a ratio.
''' </summary>
Public Class ControleSize
    Public _Controle As Control

    Private WithOri, HeightOri, TopOri, LeftOri As Int32

    Public Sub AjusteResize(scaleW As Single, scaleH As Single)
        ' Single results are converted to Int32 by rounding to nearest, ties to even: 150 × 1.25 =
        ' 187.5 becomes 188.
        _Controle.Size = New Drawing.Size(WithOri * scaleW, HeightOri * scaleH)
        _Controle.Top = TopOri * scaleH
        _Controle.Left = LeftOri * scaleW
    End Sub

    ''' <summary>
    ''' The values captured here become the reference for every later resize, so the object should
    ''' be built while the control still has its design layout.
    ''' </summary>
    Public Sub New(ByRef Controle As Control)
        WithOri = Controle.Width
        HeightOri = Controle.Height
        TopOri = Controle.Top
        LeftOri = Controle.Left
        _Controle = Controle
    End Sub
End Class
