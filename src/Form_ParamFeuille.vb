''' <summary>
''' Lets the user edit the period and timing settings held in FeuilleTable.conclusion.champ.Param.
''' Load copies those values into text boxes, and each TextChanged handler writes edits straight
''' back into the same Param object as the user types, reverting out-of-range input. redraw_control
''' shows or hides the per-period TTO boxes to match NB_periodes. Save hands the champ to
''' Param.memorise, Abandon hands it to Param.lit, and both then close the form.
''' </summary>
Public Class Form_ParamFeuille

    ''' <summary>
    ''' Every handler reads and writes the parameters through this field; it stays Nothing until the
    ''' constructor assigns it.
    ''' </summary>
    Private FeuilleTable As selrivan.feuille

    Public Sub New(ByRef FeuilleTableRef As selrivan.feuille)
        'initialisation
        InitializeComponent()
        ' Assigned only after InitializeComponent, so any TextChanged raised while the designer
        ' sets initial text finds FeuilleTable still Nothing and returns early.
        FeuilleTable = FeuilleTableRef
    End Sub

    ''' <summary>
    ''' Setting each Text here fires that box's TextChanged handler, which writes the same value
    ''' back into Param; setting TextBoxNbPer also makes its handler run redraw_control.
    ''' </summary>
    Private Sub Form_ParamFeuille_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If

            Me.TextCodeSelrivan.Text = FeuilleTable.conclusion.champ.CodeSelrivan + " " + FeuilleTable.conclusion.champ.GRP_NOM
            With FeuilleTable.conclusion.champ.Param
                Me.TextBoxNbPer.Text = .NB_periodes
                Me.TextBoxDureePer.Text = .Duree_periode
                Me.TextBoxDureeExclusion.Text = .Duree_exclusion
                Me.TextBoxDureeTTO.Text = .Duree_TTO
                Me.TextBoxNbTTO.Text = .Nb_TTO
                If .ChronoUp = True Then
                    Me.PictureBoxChrono.Image = My.Resources.flecheUp
                Else
                    Me.PictureBoxChrono.Image = My.Resources.flecheDown
                End If
                ' Called here as well so the per-period boxes match NB_periodes even when that
                ' handler has rejected the loaded value.
                redraw_control()
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up TextBoxNbTTO1..6 and labelTTO1..6 by name in Me.Controls; any exception, including
    ''' a name that isn't found, is swallowed and ends the remaining iterations.
    ''' </summary>
    Private Sub redraw_control()
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If

            With FeuilleTable.conclusion.champ.Param
                For i As Integer = 1 To 6
                    Dim nomcontrolNbTTO As String = "TextBoxNbTTO" + (i).ToString
                    Dim nomcontrollabelTTO As String = "labelTTO" + (i).ToString
                    ' Periods up to NB_periodes are shown and filled from Nb_TTO1..Nb_TTO6, and
                    ' the rest are hidden; with NB_periodes = 2, boxes 1–2 show and 3–6 hide.
                    If (i <= .NB_periodes) Then
                        Me.Controls.Item(nomcontrolNbTTO).Visible = True
                        Me.Controls.Item(nomcontrollabelTTO).Visible = True
                        Select Case i
                            Case 1
                                ' Filling a box fires its TextBoxNbTTOn_TextChanged handler, which
                                ' stores the same value back into Nb_TTOn.
                                Me.Controls.Item(nomcontrolNbTTO).Text = .Nb_TTO1
                            Case 2
                                Me.Controls.Item(nomcontrolNbTTO).Text = .Nb_TTO2
                            Case 3
                                Me.Controls.Item(nomcontrolNbTTO).Text = .Nb_TTO3
                            Case 4
                                Me.Controls.Item(nomcontrolNbTTO).Text = .Nb_TTO4
                            Case 5
                                Me.Controls.Item(nomcontrolNbTTO).Text = .Nb_TTO5
                            Case 6
                                Me.Controls.Item(nomcontrolNbTTO).Text = .Nb_TTO6
                        End Select
                    Else
                        Me.Controls.Item(nomcontrolNbTTO).Visible = False
                        Me.Controls.Item(nomcontrollabelTTO).Visible = False
                    End If

                Next

            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PictureBoxChrono_Click(sender As Object, e As EventArgs) Handles PictureBoxChrono.Click
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            With FeuilleTable.conclusion.champ.Param
                ' The flag is flipped directly on Param, so the change persists even if the form
                ' is later abandoned, unless lit resets it.
                .ChronoUp = Not (.ChronoUp)
                If .ChronoUp = True Then
                    Me.PictureBoxChrono.Image = My.Resources.flecheUp
                Else
                    Me.PictureBoxChrono.Image = My.Resources.flecheDown
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBoxNbPer_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNbPer.TextChanged

        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            With FeuilleTable.conclusion.champ.Param
                ' The text is compared to numbers through late binding. Typing "5" fails the 1–4
                ' range, so the box is reset to the current NB_periodes, say "3". That reset fires
                ' this handler again with a valid value, which stores it and redraws. Text that
                ' cannot be converted to a number raises an exception, which is caught, and Param
                ' is left unchanged.
                If (sender.text < 1) Or (sender.text > 4) Then
                    sender.text = .NB_periodes
                Else
                    .NB_periodes = sender.text
                    redraw_control()

                End If
            End With
        Catch ex As Exception

        End Try


    End Sub

    Private Sub ButtonSauve_Click(sender As Object, e As EventArgs) Handles ButtonSauve.Click
        ' Unlike the other handlers, this one doesn't check FeuilleTable for Nothing before
        ' calling memorise.
        FeuilleTable.conclusion.champ.Param.memorise(FeuilleTable.conclusion.champ)
        Me.Close()
    End Sub

    Private Sub TextBoxDureePer_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDureePer.TextChanged

        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            With FeuilleTable.conclusion.champ.Param
                ' Zero or negative durations are rejected; typing "-2" puts the current
                ' Duree_periode back in the box, and that change fires this handler again with the
                ' accepted value.
                If CInt(sender.text) <= 0 Then
                    sender.text = .Duree_periode
                Else
                    .Duree_periode = sender.text
                End If
            End With
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TextBoxDureeExclusion_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDureeExclusion.TextChanged
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            With FeuilleTable.conclusion.champ.Param
                ' Same rule as the period duration: values up to zero revert to the stored
                ' Duree_exclusion.
                If CInt(sender.text) <= 0 Then
                    sender.text = .Duree_exclusion
                Else
                    .Duree_exclusion = sender.text
                End If
            End With
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' No range check here; any text that converts is stored in Nb_TTO, and anything else raises
    ''' and is swallowed.
    ''' </summary>
    Private Sub TextBoxNbTTO_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNbTTO.TextChanged
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            FeuilleTable.conclusion.champ.Param.Nb_TTO = sender.text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBoxDureeTTO_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDureeTTO.TextChanged
        ' The guard wraps the Try instead of exiting early, but it behaves the same: nothing
        ' happens while FeuilleTable is Nothing.
        If Not (IsNothing(FeuilleTable)) Then
            Try
                With FeuilleTable.conclusion.champ.Param
                    ' Zero or negative values revert to the stored Duree_TTO, as with the other
                    ' durations.
                    If CInt(sender.text) <= 0 Then
                        sender.text = .Duree_TTO
                    Else
                        .Duree_TTO = sender.text
                    End If
                End With
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub TextBoxNbTTO1_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNbTTO1.TextChanged
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            ' Each of the six per-period handlers stores its box into the matching Nb_TTOn without
            ' validation; they fire both on user typing and when redraw_control fills the boxes.
            FeuilleTable.conclusion.champ.Param.Nb_TTO1 = sender.text
        Catch ex As Exception

        End Try
    End Sub
    Private Sub TextBoxNbTTO2_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNbTTO2.TextChanged
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            FeuilleTable.conclusion.champ.Param.Nb_TTO2 = sender.text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBoxNbTTO3_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNbTTO3.TextChanged
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            FeuilleTable.conclusion.champ.Param.Nb_TTO3 = sender.text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBoxNbTTO4_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNbTTO4.TextChanged
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            FeuilleTable.conclusion.champ.Param.Nb_TTO4 = sender.text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBoxNbTTO5_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNbTTO5.TextChanged
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            FeuilleTable.conclusion.champ.Param.Nb_TTO5 = sender.text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBoxNbTTO6_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNbTTO6.TextChanged
        Try
            If IsNothing(FeuilleTable) Then
                Exit Sub
            End If
            FeuilleTable.conclusion.champ.Param.Nb_TTO6 = sender.text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ButtonAbandon_Click(sender As Object, e As EventArgs) Handles ButtonAbandon.Click
        ' Edits have already been written into Param as they were typed, so this calls lit with
        ' the champ before closing rather than just closing; like Save, it doesn't check
        ' FeuilleTable for Nothing.
        FeuilleTable.conclusion.champ.Param.lit(FeuilleTable.conclusion.champ)
        Me.Close()
    End Sub

    Private Sub LabelDurTTO_Click(sender As Object, e As EventArgs) Handles LabelDurTTO.Click

    End Sub
End Class
