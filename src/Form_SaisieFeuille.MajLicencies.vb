' Fills rows of the match-sheet entry grids from licence-holder records: one routine for the
' officials' grid TableOff, one for player rows and one for team-official rows of a team grid
' passed in. Each routine either copies the person's name, licence number, licence type and
' sanction flags into fixed column positions, or blanks the row and disables most of its cells
' when no person is given. Afterwards the name, first-name and licence-number cells (columns 5 to
' 7) are bound to one of the five shared lists declared below. Which list a row gets depends on
' its row number in TableOff, or on whether the team grid's name contains "Rec".
Imports System.Runtime.InteropServices
Imports SaisieFeuilleHand.selrivan
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables

Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists handed to the TextSelectLic controls in columns 5 to 7 through init. They are read
    ''' here but never assigned, so they must be set before any of these routines binds a row.
    ''' </summary>
    Public Licencie_lig As listelicencie
    Public Licencie_vis As listelicencie
    Public Licencie_rec As listelicencie
    Public Licencie_arb As listelicencie
    Public Licencie_sd As listelicencie

    ''' <summary>
    ''' Fills row ligne of TableOff from licencie, or clears it when licencie is Nothing. It then
    ''' rebinds the selector cells and, for rows 2 to 9, shows the expense figures held in the
    ''' matching FeuilleEdite.frais_* entry.
    ''' </summary>
    Private Sub maj_off_licT(ByVal licencie As lic, ByVal ligne As Integer)
        ' Rows whose expense columns 10 to 12 are blanked when the row is emptied. Rows 4 and 9
        ' also show expenses below but are not in this list, so their old figures stay on screen.
        Dim tabmajoff() As Integer = {2, 3, 5, 6, 7, 8}
        Dim tabmaj() As Integer = {4, 5, 6, 7, 8}
        Dim tabnp() As Integer = {10, 11, 12}
        ' Columns released through Libere_Champ when a holder is present, and disabled when the
        ' row is empty.
        Dim tabLib() As Integer = {0, 1, 2, 9, 10, 11}
        ' Name, first-name and licence-number columns. They are locked when the holder has a
        ' positive LIC_ID and editable otherwise, including on an empty row.
        Dim tabLib2() As Integer = {5, 6, 7}
        If Not IsNothing(licencie) Then
            ' Surname is shown upper case and first name lower case, whatever case the record
            ' holds.
            Me.TableOff.GetControlFromPosition(5, ligne).Text = licencie.nom.ToUpper
            Me.TableOff.GetControlFromPosition(6, ligne).Text = licencie.prenom.ToLower
            Me.TableOff.GetControlFromPosition(7, ligne).Text = licencie.NumLicence
            Me.TableOff.GetControlFromPosition(8, ligne).Text = licencie.AffTypeLic
            ' Column 9 must hold a CheckBox, otherwise the CType throws InvalidCastException.
            CType(Me.TableOff.GetControlFromPosition(9, ligne), CheckBox).Checked = licencie.LNP

            ' GetControlFromPosition returns Nothing for an empty cell, so each position is
            ' checked before its Name is read.
            For Each item In tabLib
                If Not IsNothing(Me.TableOff.GetControlFromPosition(item, ligne)) Then
                    Libere_Champ(Me.TableOff.GetControlFromPosition(item, ligne).Name)
                End If

            Next
            ' An injury record or any concussion entry switches the column 2 button to the
            ' blessure_act image. Nothing here sets another image, so the button keeps its
            ' previous image when both are absent.
            If Not IsNothing(licencie.blessure) Then
                CType(Me.TableOff.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure_act
            End If
            ' Commotions must not be Nothing here, or reading Count throws.
            If licencie.Commotions.Count <> 0 Then
                CType(Me.TableOff.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure_act
            End If
            If licencie.LIC_ID > 0 Then
                For Each item In tabLib2
                    Me.TableOff.GetControlFromPosition(item, ligne).Enabled = False
                Next

            Else
                For Each item In tabLib2
                    Me.TableOff.GetControlFromPosition(item, ligne).Enabled = True
                Next

            End If

        Else
            For Each item In tabmaj
                If Not IsNothing(Me.TableOff.GetControlFromPosition(item, ligne)) Then
                    Me.TableOff.GetControlFromPosition(item, ligne).Text = ""
                End If

            Next
            ' Array.IndexOf returns -1 for a row not in tabmajoff. For example, ligne = 4 keeps
            ' its columns 10 to 12 while ligne = 5 has them cleared.
            If Array.IndexOf(tabmajoff, ligne) >= 0 Then
                For Each item In tabnp
                    Me.TableOff.GetControlFromPosition(item, ligne).Text = ""
                Next
            End If
            For Each item In tabLib
                If Not IsNothing(Me.TableOff.GetControlFromPosition(item, ligne)) Then
                    Me.TableOff.GetControlFromPosition(item, ligne).Enabled = False
                End If

            Next
            ' The identity columns stay enabled on an empty row so that a holder can still be
            ' typed or picked there.
            For Each item In tabLib2
                Me.TableOff.GetControlFromPosition(item, ligne).Enabled = True
            Next
        End If

        ' This binding runs for filled and emptied rows alike. Rows 1 to 4 and 10 use
        ' Licencie_lig, rows 7 to 9 use Licencie_sd and rows 5 and 6 use Licencie_arb. Any other
        ' row number leaves the selectors as they were.
        Select Case ligne

            Case 1, 2, 3, 4, 10
                CType(Me.TableOff.GetControlFromPosition(5, ligne), TextSelectLic).init(Licencie_lig)
                CType(Me.TableOff.GetControlFromPosition(6, ligne), TextSelectLic).init(Licencie_lig)
                CType(Me.TableOff.GetControlFromPosition(7, ligne), TextSelectLic).init(Licencie_lig)
            Case 7, 8, 9
                CType(Me.TableOff.GetControlFromPosition(5, ligne), TextSelectLic).init(Licencie_sd)
                CType(Me.TableOff.GetControlFromPosition(6, ligne), TextSelectLic).init(Licencie_sd)
                CType(Me.TableOff.GetControlFromPosition(7, ligne), TextSelectLic).init(Licencie_sd)

            Case 5, 6
                CType(Me.TableOff.GetControlFromPosition(5, ligne), TextSelectLic).init(Licencie_arb)
                CType(Me.TableOff.GetControlFromPosition(6, ligne), TextSelectLic).init(Licencie_arb)
                CType(Me.TableOff.GetControlFromPosition(7, ligne), TextSelectLic).init(Licencie_arb)

        End Select
        ' Each row from 2 to 9 reads its own frais_* entry, and rows 1 and 10 show no expenses.
        ' Figures are written only when the entry has a lic. Otherwise columns 10 to 12 keep
        ' whatever text they already hold.
        Select Case ligne
            Case 2
                With Me.FeuilleEdite.frais_secretaire

                    If Not IsNothing(.lic) Then
                        CType(Me.TableOff.GetControlFromPosition(10, ligne), TextBox).Text = .Indkil
                        CType(Me.TableOff.GetControlFromPosition(11, ligne), TextBox).Text = .Indfrais
                        ' Column 12 shows Indkil + Indfrais, converted to text. With numeric
                        ' fields, 12 and 8 display as 20.
                        CType(Me.TableOff.GetControlFromPosition(12, ligne), TextBox).Text = .Indkil + .Indfrais
                    End If
                End With
            Case 3
                With Me.FeuilleEdite.frais_chronometreur
                    If Not IsNothing(.lic) Then
                        CType(Me.TableOff.GetControlFromPosition(10, ligne), TextBox).Text = .Indkil
                        CType(Me.TableOff.GetControlFromPosition(11, ligne), TextBox).Text = .Indfrais
                        CType(Me.TableOff.GetControlFromPosition(12, ligne), TextBox).Text = .Indkil + .Indfrais
                    End If

                End With
            Case 4
                With Me.FeuilleEdite.frais_tuteur
                    If Not IsNothing(.lic) Then
                        CType(Me.TableOff.GetControlFromPosition(10, ligne), TextBox).Text = .Indkil
                        CType(Me.TableOff.GetControlFromPosition(11, ligne), TextBox).Text = .Indfrais
                        CType(Me.TableOff.GetControlFromPosition(12, ligne), TextBox).Text = .Indkil + .Indfrais
                    End If
                End With
            Case 8
                With Me.FeuilleEdite.frais_delegue
                    If Not IsNothing(.lic) Then
                        CType(Me.TableOff.GetControlFromPosition(10, ligne), TextBox).Text = .Indkil
                        CType(Me.TableOff.GetControlFromPosition(11, ligne), TextBox).Text = .Indfrais
                        CType(Me.TableOff.GetControlFromPosition(12, ligne), TextBox).Text = .Indkil + .Indfrais
                    End If
                End With
            Case 7
                With Me.FeuilleEdite.frais_suiv
                    If Not IsNothing(.lic) Then
                        CType(Me.TableOff.GetControlFromPosition(10, ligne), TextBox).Text = .Indkil
                        CType(Me.TableOff.GetControlFromPosition(11, ligne), TextBox).Text = .Indfrais
                        CType(Me.TableOff.GetControlFromPosition(12, ligne), TextBox).Text = .Indkil + .Indfrais
                    End If
                End With
            Case 5
                With Me.FeuilleEdite.frais_arb1
                    If Not IsNothing(.lic) Then
                        CType(Me.TableOff.GetControlFromPosition(10, ligne), TextBox).Text = .Indkil
                        ' The total is written before column 11 here, which gives the same display
                        ' as the other rows.
                        CType(Me.TableOff.GetControlFromPosition(12, ligne), TextBox).Text = .Indkil + .Indfrais
                        CType(Me.TableOff.GetControlFromPosition(11, ligne), TextBox).Text = .Indfrais
                    End If
                End With
            Case 6
                With Me.FeuilleEdite.frais_arb2
                    If Not IsNothing(.lic) Then
                        CType(Me.TableOff.GetControlFromPosition(10, ligne), TextBox).Text = .Indkil
                        CType(Me.TableOff.GetControlFromPosition(11, ligne), TextBox).Text = .Indfrais
                        CType(Me.TableOff.GetControlFromPosition(12, ligne), TextBox).Text = .Indkil + .Indfrais
                    End If
                End With
            Case 9
                With Me.FeuilleEdite.frais_delegue_off
                    If Not IsNothing(.lic) Then
                        CType(Me.TableOff.GetControlFromPosition(10, ligne), TextBox).Text = .Indkil
                        CType(Me.TableOff.GetControlFromPosition(11, ligne), TextBox).Text = .Indfrais
                        CType(Me.TableOff.GetControlFromPosition(12, ligne), TextBox).Text = .Indkil + .Indfrais
                    End If
                End With
        End Select

    End Sub
    ''' <summary>
    ''' Fills one player row of a team grid from joueur, or clears it when joueur or its licence is
    ''' missing. Player rows use the full column set, from the shirt number in column 3 to the
    ''' report flag in column 19.
    ''' </summary>
    Private Sub maj_jou_lic(ByRef TableLic As TableLayoutPanel, ByVal joueur As jou, ByVal ligne As Integer)
        ' Text cells cleared on an empty row: shirt number, the identity columns 5 to 8 and the
        ' count columns 10 to 13.
        Dim tabmaj() As Integer = {3, 5, 6, 7, 8, 10, 11, 12, 13}
        ' Cells treated as CheckBoxes: captain, LNP, warning, the three two-minute ticks,
        ' disqualification and report.
        Dim tabmajcheck() As Integer = {4, 9, 14, 15, 16, 17, 18, 19}
        ' Cells enabled for a filled row and disabled for an empty one. Columns 5 to 8 are not in
        ' this list, so they keep their own state.
        Dim tabnp() As Integer = {0, 1, 2, 3, 4, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19}
        Dim tablib() As Integer = {5, 6, 7}
        ' maj stays True only when both joueur and joueur.lic exist. The nested If avoids reading
        ' .lic on Nothing.
        Dim maj As Boolean = True

        If IsNothing(joueur) Then
            maj = False
        Else
            If IsNothing(joueur.lic) Then
                maj = False
            End If
        End If

        ' InStr returns the match position, or 0 when "Rec" is absent, and any nonzero value
        ' counts as True. A grid whose name lacks "Rec" is therefore bound to Licencie_vis.
        If InStr(TableLic.Name, "Rec") Then
            CType(TableLic.GetControlFromPosition(5, ligne), TextSelectLic).init(Licencie_rec)
            CType(TableLic.GetControlFromPosition(6, ligne), TextSelectLic).init(Licencie_rec)
            CType(TableLic.GetControlFromPosition(7, ligne), TextSelectLic).init(Licencie_rec)
        Else
            CType(TableLic.GetControlFromPosition(5, ligne), TextSelectLic).init(Licencie_vis)
            CType(TableLic.GetControlFromPosition(6, ligne), TextSelectLic).init(Licencie_vis)
            CType(TableLic.GetControlFromPosition(7, ligne), TextSelectLic).init(Licencie_vis)
        End If

        If maj Then
            ' A zero or negative count shows as an empty cell rather than "0". The same rule
            ' applies to goals, 7m, shots and saves below.
            If joueur.numero > 0 Then TableLic.GetControlFromPosition(3, ligne).Text = joueur.numero Else TableLic.GetControlFromPosition(3, ligne).Text = ""
            TableLic.GetControlFromPosition(5, ligne).Text = joueur.lic.nom.ToUpper
            TableLic.GetControlFromPosition(6, ligne).Text = joueur.lic.prenom.ToLower
            TableLic.GetControlFromPosition(7, ligne).Text = joueur.lic.NumLicence
            TableLic.GetControlFromPosition(8, ligne).Text = joueur.lic.AffTypeLic
            If joueur.buts > 0 Then TableLic.GetControlFromPosition(10, ligne).Text = joueur.buts Else TableLic.GetControlFromPosition(10, ligne).Text = ""
            If joueur._7m > 0 Then TableLic.GetControlFromPosition(11, ligne).Text = joueur._7m Else TableLic.GetControlFromPosition(11, ligne).Text = ""
            If joueur.tirs > 0 Then TableLic.GetControlFromPosition(12, ligne).Text = joueur.tirs Else TableLic.GetControlFromPosition(12, ligne).Text = ""
            If joueur.arrets > 0 Then TableLic.GetControlFromPosition(13, ligne).Text = joueur.arrets Else TableLic.GetControlFromPosition(13, ligne).Text = ""
            CType(TableLic.GetControlFromPosition(4, ligne), CheckBox).Checked = joueur.capitaine
            CType(TableLic.GetControlFromPosition(9, ligne), CheckBox).Checked = joueur.lic.LNP
            CType(TableLic.GetControlFromPosition(14, ligne), CheckBox).Checked = joueur.avert
            ' nb_2mn is shown as a tally over columns 15 to 17. For example, 2 checks 15 and 16
            ' and leaves 17 clear, and any value of 3 or more checks all three.
            CType(TableLic.GetControlFromPosition(15, ligne), CheckBox).Checked = (joueur.nb_2mn > 0)
            CType(TableLic.GetControlFromPosition(16, ligne), CheckBox).Checked = (joueur.nb_2mn > 1)
            CType(TableLic.GetControlFromPosition(17, ligne), CheckBox).Checked = (joueur.nb_2mn > 2)
            CType(TableLic.GetControlFromPosition(18, ligne), CheckBox).Checked = joueur.disqal
            CType(TableLic.GetControlFromPosition(19, ligne), CheckBox).Checked = joueur.rapport
            If Not IsNothing(joueur.lic.blessure) Then
                CType(TableLic.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure_act
            End If
            If joueur.lic.Commotions.Count <> 0 Then
                CType(TableLic.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure_act
            End If

            ' All tabnp columns are enabled first, including column 18, so that the report check
            ' below can then lock column 18. Reversing the order would undo that lock.
            For Each item In tabnp
                TableLic.GetControlFromPosition(item, ligne).Enabled = True
            Next
            ' A positive LIC_ID locks the identity columns. A holder without one keeps them
            ' editable.
            If joueur.lic.LIC_ID > 0 Then
                For Each item In tablib
                    TableLic.GetControlFromPosition(item, ligne).Enabled = False
                Next

            Else
                For Each item In tablib
                    TableLic.GetControlFromPosition(item, ligne).Enabled = True
                Next

            End If
            If joueur.rapport Then
                CType(TableLic.GetControlFromPosition(18, ligne), CheckBox).Enabled = False
            End If
        Else
            ' Emptying resets text, checks and enabled state but not the column 2 button image.
            For Each item In tabmaj
                TableLic.GetControlFromPosition(item, ligne).Text = ""
            Next

            For Each item In tabmajcheck
                CType(TableLic.GetControlFromPosition(item, ligne), CheckBox).Checked = False
            Next

            For Each item In tabnp
                TableLic.GetControlFromPosition(item, ligne).Enabled = False
            Next
            ' Identity columns stay enabled on an empty row so that a player can be entered.
            For Each item In tablib
                TableLic.GetControlFromPosition(item, ligne).Enabled = True
            Next
        End If
    End Sub


    ''' <summary>
    ''' Fills a team-official row of a team grid, or clears it when officiel or its licence is
    ''' missing. Only the columns officials use are touched, and any exception is reported through
    ''' FonctionsFeuille.traiterreur instead of being raised to the caller.
    ''' </summary>
    Private Sub maj_off_lic(ByRef TableLic As TableLayoutPanel, ByVal officiel As jou, ByVal ligne As Integer)
        Dim tabmaj() As Integer = {5, 6, 7, 8}
        ' Only the first two-minute column (15) is listed. An official row has no 16 or 17 tick,
        ' and only column 15 is set below.
        Dim tabmajcheck() As Integer = {4, 9, 14, 15, 18, 19}
        Dim tabnp() As Integer = {0, 1, 2, 3, 4, 9, 14, 15, 18, 19}
        Dim tablib() As Integer = {5, 6, 7}
        Dim maj As Boolean = True

        Try
            If IsNothing(officiel) Then
                maj = False
            Else
                If IsNothing(officiel.lic) Then
                    maj = False
                End If
            End If

            If maj Then
                TableLic.GetControlFromPosition(5, ligne).Text = officiel.lic.nom.ToUpper
                TableLic.GetControlFromPosition(6, ligne).Text = officiel.lic.prenom.ToLower
                TableLic.GetControlFromPosition(7, ligne).Text = officiel.lic.NumLicence
                TableLic.GetControlFromPosition(8, ligne).Text = officiel.lic.AffTypeLic
                CType(TableLic.GetControlFromPosition(9, ligne), CheckBox).Checked = officiel.lic.LNP
                If Not IsNothing(officiel.lic.blessure) Then
                    CType(TableLic.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure_act
                End If
                If officiel.lic.Commotions.Count <> 0 Then
                    CType(TableLic.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure_act
                End If

                ' Sanction flags are copied only when typeJou, once trimmed, starts with "O" in
                ' either case and the row is below NBJOUEURS + NBOFFICIELS + 2. A row at or past
                ' that bound gets identity fields only.
                If Not IsNothing(officiel.typeJou) Then
                    ' The blank test keeps Substring(0, 1) from running on an empty string, where
                    ' it would throw.
                    If officiel.typeJou.Trim <> "" Then
                        If ligne < NBJOUEURS + NBOFFICIELS + 2 Then

                            If officiel.typeJou.Trim.Substring(0, 1).ToUpper = "O" Then
                                CType(TableLic.GetControlFromPosition(4, ligne), CheckBox).Checked = officiel.responsable
                                CType(TableLic.GetControlFromPosition(14, ligne), CheckBox).Checked = officiel.avert
                                CType(TableLic.GetControlFromPosition(15, ligne), CheckBox).Checked = (officiel.nb_2mn > 0)
                                CType(TableLic.GetControlFromPosition(18, ligne), CheckBox).Checked = officiel.disqal
                                CType(TableLic.GetControlFromPosition(19, ligne), CheckBox).Checked = officiel.rapport
                            End If
                        End If

                    End If
                End If

                ' Each cell has its own Try, so a missing control in one column does not stop the
                ' others from being enabled.
                For Each item In tabnp
                    Try
                        TableLic.GetControlFromPosition(item, ligne).Enabled = True
                    Catch ex As Exception

                    End Try

                Next
                ' Same locking rule as for players: a positive LIC_ID makes columns 5 to 7
                ' read-only.
                If officiel.lic.LIC_ID > 0 Then
                    For Each item In tablib
                        TableLic.GetControlFromPosition(item, ligne).Enabled = False
                    Next

                Else
                    For Each item In tablib
                        TableLic.GetControlFromPosition(item, ligne).Enabled = True
                    Next

                End If
            Else
                For Each item In tabmaj
                    TableLic.GetControlFromPosition(item, ligne).Text = ""
                Next

                ' An empty cell gives Nothing from CType, and reading Checked then throws. The
                ' per-item Try skips that column and goes on.
                For Each item In tabmajcheck
                    Try
                        CType(TableLic.GetControlFromPosition(item, ligne), CheckBox).Checked = False
                    Catch ex As Exception

                    End Try

                Next

                For Each item In tabnp
                    Try
                        TableLic.GetControlFromPosition(item, ligne).Enabled = False
                    Catch ex As Exception

                    End Try

                Next
                For Each item In tablib
                    TableLic.GetControlFromPosition(item, ligne).Enabled = True
                Next


            End If
            ' Here the selectors are bound after the row is filled, whereas maj_jou_lic binds them
            ' first. An exception earlier in the Try skips this binding.
            If InStr(TableLic.Name, "Rec") Then
                CType(TableLic.GetControlFromPosition(5, ligne), TextSelectLic).init(Licencie_rec)
                CType(TableLic.GetControlFromPosition(6, ligne), TextSelectLic).init(Licencie_rec)
                CType(TableLic.GetControlFromPosition(7, ligne), TextSelectLic).init(Licencie_rec)
            Else
                CType(TableLic.GetControlFromPosition(5, ligne), TextSelectLic).init(Licencie_vis)
                CType(TableLic.GetControlFromPosition(6, ligne), TextSelectLic).init(Licencie_vis)
                CType(TableLic.GetControlFromPosition(7, ligne), TextSelectLic).init(Licencie_vis)
            End If

        Catch ex As Exception
            ' Any failure not caught per cell ends the routine here and is reported with its
            ' message and stack trace.
            FonctionsFeuille.traiterreur(False, "Erreur maj_off_lic " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

End Class
