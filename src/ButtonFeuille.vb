''' <summary>
''' Bouton d'un joueur ou d'un officiel sur la feuille de table : nom JR/JV/OR/OV &amp; lic.ID, position
''' li/co dans la grille de l'équipe, marques d'avertissement et de 2 minutes.
''' </summary>
Public Class ButtonFeuille
    Inherits Button

    Public Event ButtonSel(sender As ButtonFeuille, e As ButtonArgs)
    Public Event ButtonSelDclick(sender As ButtonFeuille, e As ButtonArgs)
    Public Event ButtonMouseOn(sender As ButtonFeuille, e As ButtonArgs)
    Public Event ButtonMouseOff(sender As ButtonFeuille, e As ButtonArgs)

    Public Joueur As selrivan.jou
    Public li As Integer
    Public co As Integer
    ' seconde de match de la rentrée après exclusion, Nothing si aucune
    Public Rentree2Mn As Integer?

    Public Tps2mn As Label
    Public mn1 As Label
    Public mn2 As Label
    Public mn3 As Label
    Public Avt As Label

    Private Selection As Boolean = False
    Private DoubleClic As Boolean = False
    Private Shared DernierAppui As ButtonFeuille
    Private Shared HeureAppui As Integer

    Public Sub New()
        ' pas de focus : la barre d'espace reste au chrono
        SetStyle(ControlStyles.Selectable, False)
        Margin = New Padding(1)
        Dock = DockStyle.Fill
        TextAlign = ContentAlignment.MiddleLeft
        FlatStyle = FlatStyle.Flat
        Font = New Font("Microsoft Sans Serif", 9.75!, FontStyle.Bold)

        Avt = NewMarque(Color.Yellow, "A")
        mn1 = NewMarque(Color.Orange, "2")
        mn2 = NewMarque(Color.Orange, "2")
        mn3 = NewMarque(Color.Cyan, "3")
        Tps2mn = NewMarque(Color.White, "")
    End Sub

    ' les marques ne sont pas des contrôles enfants (elles ne prennent pas la souris) : le bouton
    ' les dessine
    Private Function NewMarque(Couleur As Color, Texte As String) As Label
        Dim L As New Label
        L.BackColor = Couleur
        L.Text = Texte
        L.Visible = False
        AddHandler L.VisibleChanged, AddressOf Marque_Changed
        AddHandler L.BackColorChanged, AddressOf Marque_Changed
        AddHandler L.TextChanged, AddressOf Marque_Changed
        Return L
    End Function

    Private Sub Marque_Changed(sender As Object, e As EventArgs)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim x As Integer = Width - 17
        Using F As New Font("Microsoft Sans Serif", 7.0!, FontStyle.Bold)
            For Each M As Label In {mn3, mn2, mn1, Avt}
                If M.Visible Then
                    Dim R As New Rectangle(x, 2, 14, 14)
                    Using B As New SolidBrush(M.BackColor)
                        e.Graphics.FillRectangle(B, R)
                    End Using
                    e.Graphics.DrawRectangle(Pens.Black, R)
                    TextRenderer.DrawText(e.Graphics, M.Text, F, R, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                End If
                x -= 16
            Next
            If Tps2mn.Visible AndAlso Tps2mn.Text <> "" Then
                Dim Taille As Size = TextRenderer.MeasureText(Tps2mn.Text, F)
                Dim R As New Rectangle(Width - Taille.Width - 4, Height - Taille.Height - 3, Taille.Width + 2, Taille.Height)
                e.Graphics.FillRectangle(Brushes.White, R)
                TextRenderer.DrawText(e.Graphics, Tps2mn.Text, F, R, Color.Red, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Libellé "numéro NOM Prénom" du joueur (lettre de l'officiel), repris dans les descriptions
    ''' des actions.
    ''' </summary>
    Public Function DesJou() As String
        If IsNothing(Joueur) OrElse IsNothing(Joueur.lic) Then Return Name
        Dim Num As String
        If Name.StartsWith("O") Then
            Num = Joueur.typeJou
            If Joueur.pos > 0 AndAlso Joueur.pos <= 26 Then Num = Chr(64 + Joueur.pos)
        Else
            Num = CStr(Joueur.numero)
        End If
        Return Num & " " & Joueur.lic.nom.Trim.ToUpper & " " & Joueur.lic.prenom.Trim
    End Function

    ''' <summary>
    ''' Réaffiche le bouton à partir du joueur : libellé, couleur (en jeu, gardien, officiel) et
    ''' marques ; la sélection est levée.
    ''' </summary>
    Public Sub RefreshAff()
        If IsNothing(Joueur) Then Exit Sub
        Selection = False
        Text = DesJou()
        Avt.Visible = Joueur.avert
        Aff2Mn(-1)
        Couleur()
    End Sub

    Private Sub Couleur()
        If Selection Then
            BackColor = Color.Yellow
            ForeColor = Color.Black
        ElseIf Name.StartsWith("O") Then
            BackColor = Color.BlanchedAlmond
            ForeColor = Color.Black
        ElseIf Joueur.EnJeu Then
            If Joueur.gardien Then
                BackColor = Color.DeepSkyBlue
            Else
                BackColor = Color.LightGreen
            End If
            ForeColor = Color.Black
        Else
            If Joueur.gardien Then
                BackColor = Color.LightCyan
            Else
                BackColor = Color.White
            End If
            ForeColor = Color.DimGray
        End If
    End Sub

    Public Sub SetSel()
        Selection = True
        Couleur()
    End Sub

    Public Sub RazSel()
        Selection = False
        If Not IsNothing(Joueur) Then Couleur()
    End Sub

    ''' <summary>
    ''' Affiche les marques de 2 minutes pour n exclusions (n négatif : celles du joueur). Un
    ''' officiel n'a pas de deuxième marque ; une disqualification garde sa marque mn3.
    ''' </summary>
    Public Sub Aff2Mn(n As Integer)
        If IsNothing(Joueur) Then Exit Sub
        If n < 0 Then n = Joueur.nb_2mn
        Dim Officiel As Boolean = Name.StartsWith("O")
        Dim Complet As Boolean
        mn1.Visible = n >= 1
        If Officiel Then
            mn2.Visible = False
            Complet = n >= 2
        Else
            mn2.Visible = n >= 2
            Complet = n >= 3
        End If
        If Joueur.disqal Then
            mn3.Visible = True
        Else
            mn3.Visible = Complet
            If Complet Then mn3.BackColor = Color.Cyan
        End If
        Enabled = Not Complet And Not Joueur.disqal
    End Sub

    ''' <summary>
    ''' Début (ou prolongation si elle court encore) de l'exclusion au temps de match de la feuille.
    ''' </summary>
    Public Sub Tps2mnInit(feuille As selrivan.feuille)
        Dim TpsMatch As Integer = feuille.DataReel.TempsMatch
        Dim Duree As Integer = feuille.conclusion.champ.Param.Duree_exclusion
        If Rentree2Mn.HasValue AndAlso Rentree2Mn.Value > TpsMatch Then
            Rentree2Mn += Duree
        Else
            Rentree2Mn = TpsMatch + Duree
        End If
        ' heure de rentrée dans la période en cours
        Dim Rentree As Integer = Rentree2Mn.Value - (feuille.DataReel.periode - 1) * feuille.conclusion.champ.Param.Duree_periode * 60
        If Rentree < 0 Then Rentree = Rentree2Mn.Value
        Tps2mn.Text = Format(Rentree \ 60, "00") & ":" & Format(Rentree Mod 60, "00")
        Tps2mn.Visible = True
    End Sub

    ''' <summary>
    ''' Compte n buts dans la période donnée : la console beach passe la sienne (set 1, set 2,
    ''' shoot-out dans buts, buts2, buts3), la console hand n'en passe pas (buts).
    ''' </summary>
    Private Sub CompteBut(Periode As Integer, n As Integer)
        Select Case Periode
            Case 2 : Joueur.buts2 += n
            Case 3 : Joueur.buts3 += n
            Case Else : Joueur.buts += n
        End Select
    End Sub

    Public Sub AddBut(Optional Periode As Integer = 1)
        CompteBut(Periode, 1)
    End Sub

    Public Sub AddBut7m(Optional Periode As Integer = 1)
        CompteBut(Periode, 1)
        Joueur._7m += 1
    End Sub

    Public Sub SuppBut(Optional Periode As Integer = 1)
        CompteBut(Periode, -1)
    End Sub

    Public Sub SuppBut7m(Optional Periode As Integer = 1)
        CompteBut(Periode, -1)
    End Sub

#Region "Souris"

    ' un Button ne lève pas DoubleClick : un second appui sur le même bouton dans le délai du
    ' double-clic le remplace, et le clic qui le suit n'est pas signalé
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Exit Sub
        Dim Maintenant As Integer = Environment.TickCount
        DoubleClic = DernierAppui Is Me AndAlso Maintenant - HeureAppui <= SystemInformation.DoubleClickTime
        If DoubleClic Then
            DernierAppui = Nothing
        Else
            DernierAppui = Me
            HeureAppui = Maintenant
        End If
        If DoubleClic Then
            RaiseEvent ButtonSelDclick(Me, New ButtonArgs)
        Else
            RaiseEvent ButtonMouseOn(Me, New ButtonArgs)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then LacheSur()
        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>
    ''' Le bouton source garde la souris pendant le glisser : le lâcher est signalé par le bouton
    ''' sous le curseur, s'il y en a un. Lâché sur une case vide d'une grille, c'est le survol de la
    ''' grille qui termine le glisser (FeuilleTable2) : Mono ne le lève plus après un glisser, il
    ''' est levé ici.
    ''' </summary>
    Private Sub LacheSur()
        Dim Fen As Form = FindForm()
        If IsNothing(Fen) Then Exit Sub
        Dim Ctrl As Control = Fen
        Dim Pt As Point = Fen.PointToClient(Control.MousePosition)
        Do
            Dim Enfant As Control = Ctrl.GetChildAtPoint(Pt, GetChildAtPointSkip.Invisible Or GetChildAtPointSkip.Disabled)
            If IsNothing(Enfant) Then Exit Do
            If TypeOf Enfant Is ButtonFeuille Then
                DirectCast(Enfant, ButtonFeuille).SignaleLache()
                Exit Sub
            End If
            Pt = Enfant.PointToClient(Ctrl.PointToScreen(Pt))
            Ctrl = Enfant
        Loop
        If TypeOf Ctrl Is TableLayoutPanel AndAlso Ctrl IsNot Parent Then
            GetType(Control).GetMethod("OnMouseHover", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Ctrl, {EventArgs.Empty})
        End If
    End Sub

    Private Sub SignaleLache()
        RaiseEvent ButtonMouseOff(Me, New ButtonArgs)
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        If DoubleClic Then
            DoubleClic = False
        Else
            RaiseEvent ButtonSel(Me, New ButtonArgs)
        End If
    End Sub

#End Region

End Class
