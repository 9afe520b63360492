' Rebuilds the score grid of the match-sheet form so that it matches the number of periods in
' FeuilleEdite, fills its boxes from that sheet, and handles table import, the two sheet-opening
' menu items and the match-status list. Maj_Score_Aff lays out a fresh TableLayoutPanel and swaps
' it in for TableResult, so any later code reaching TableResult sees the new panel. The status
' list reads the final scores and forfeit flags of FeuilleEdite and writes its statut. The import
' button is gated by Verrou_Feuille and Force_deverrouillage before MajDataTable runs.
Imports TalvanixSFlibs
Imports zxing
Imports zxing.common
Imports MigraDoc
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports Newtonsoft.Json
Imports System.Runtime.CompilerServices
Imports System.Security.Permissions
Imports Renci.SshNet
Imports System.Data.SqlClient
Imports System.Diagnostics.Eventing
Imports System.Net.Mail
Imports TalvanixSFlibs.export_classification

Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the replacement panel while its layout is suspended, so that the many column and
    ''' width changes below are laid out once, at ResumeLayout. The panel copies TableResult's
    ''' appearance and row styles. The period count in FeuilleEdite picks both the column count and
    ''' the column each score group lands in.
    ''' </summary>
    Private Sub Maj_Score_Aff()
        ' Width in pixels of one team's cell. A period label spans two cells plus one pixel, and a
        ' group spans two cells plus three.
        Dim espacement As Integer = 63
        Dim table2 = New TableLayoutPanel
        table2.SuspendLayout()
        table2.Anchor = TableResult.Anchor
        table2.RowCount = TableResult.RowCount
        table2.BackColor = TableResult.BackColor
        table2.AutoSize = TableResult.AutoSize
        table2.Size = TableResult.Size
        table2.Font = TableResult.Font
        table2.Location = TableResult.Location
        table2.Anchor = TableResult.Anchor
        table2.ForeColor = TableResult.ForeColor
        Dim k As Integer = 0
        ' Row styles are copied one by one into new RowStyle objects, keeping each height and size
        ' type, so the new panel keeps the row layout of the old one.
        For Each rowsty As RowStyle In TableResult.RowStyles
            table2.RowStyles.Add(New RowStyle())
            table2.RowStyles(k).Height = rowsty.Height
            table2.RowStyles(k).SizeType = rowsty.SizeType
            k += 1
        Next
        table2.Visible = True
        With FeuilleEdite
            ' The count of visitor period scores is the number of periods. With three or four, a
            ' second and third period group appear between the first period and the other score
            ' groups. Any other count falls to the half-time layout.
            Select Case .sc_per_vis.Count
                Case 3
                    table2.ColumnCount = 6
                    LabelPer1.Text = "Periode 1"
                    table2.SetColumn(TableGroupPer3, 6)
                    table2.SetColumn(TableGroupPer2, 1)
                    table2.SetColumn(TableGroupScore2, 2)
                    table2.SetColumn(TableGroupScore3, 4)
                    table2.SetColumn(TableGroupScore4, 5)
                    table2.SetColumn(TableGroupScore5, 3)
                    ' With three periods, cells are 51 wide, so LabelPer2 is 51*2+1 = 103 and
                    ' TableGroupPer2 is 51*2+3 = 105. TableGroupPer3 is given width 0.
                    espacement = 51
                    table2.ColumnCount = 6
                    LabelPer2.Width = espacement * 2 + 1
                    TextLabA2.Width = espacement
                    TextLabB2.Width = espacement
                    Text_RMA.Width = espacement
                    Text_RMB.Width = espacement
                    Text_RP2A.Width = espacement
                    Text_RP2B.Width = espacement
                    TableGroupPer2.Width = espacement * 2 + 3
                    TableGroupPer3.Width = 0
                    ' TabIndex values set the entry order: the period boxes, team A before team B,
                    ' then the final score, then Text_TBA and Text_TBB.
                    Text_RMA.TabIndex = 1
                    Text_RMB.TabIndex = 2
                    Text_RP2A.TabIndex = 3
                    Text_RP2B.TabIndex = 4
                    Text_RA.TabIndex = 5
                    Text_RB.TabIndex = 6
                    Text_TBA.TabIndex = 7
                    Text_TBB.TabIndex = 8
                Case 4
                    table2.ColumnCount = 7
                    LabelPer1.Text = "Periode 1"
                    espacement = 43
                    table2.SetColumn(TableGroupPer3, 2)
                    table2.SetColumn(TableGroupPer2, 1)
                    table2.SetColumn(TableGroupScore2, 3)
                    table2.SetColumn(TableGroupScore3, 5)
                    table2.SetColumn(TableGroupScore4, 6)
                    table2.SetColumn(TableGroupScore5, 4)
                    table2.ColumnCount = 7
                    LabelPer2.Width = espacement * 2 + 1
                    TextLabA2.Width = espacement
                    TextLabB2.Width = espacement
                    Text_RP2A.Width = espacement
                    Text_RP2B.Width = espacement
                    Text_RMA.Width = espacement
                    Text_RMB.Width = espacement
                    LabelPer3.Width = espacement * 2 + 1
                    TextLabA3.Width = espacement
                    TextLabB3.Width = espacement
                    TableGroupPer3.Width = espacement * 2 + 3
                    TableGroupPer2.Width = espacement * 2 + 3
                    Text_RMA.TabIndex = 1
                    Text_RMB.TabIndex = 2
                    Text_RP2A.TabIndex = 3
                    Text_RP2B.TabIndex = 4
                    Text_RP3A.TabIndex = 5
                    Text_RP3B.TabIndex = 6
                    Text_RA.TabIndex = 7
                    Text_RB.TabIndex = 8
                    Text_TBA.TabIndex = 9
                    Text_TBB.TabIndex = 10
                ' Half-time layout: five columns, the first box is labelled "Mi-Temps", and no
                ' second or third period boxes take part in the tab order.
                Case Else
                    LabelPer1.Text = "Mi-Temps"
                    table2.ColumnCount = 5
                    table2.SetColumn(TableGroupPer2, 5)
                    table2.SetColumn(TableGroupPer3, 6)
                    table2.SetColumn(TableGroupScore2, 1)
                    table2.SetColumn(TableGroupScore3, 3)
                    table2.SetColumn(TableGroupScore4, 4)
                    table2.SetColumn(TableGroupScore5, 2)
                    table2.ColumnCount = 5
                    espacement = 63
                    Text_RMA.TabIndex = 1
                    Text_RMB.TabIndex = 2
                    Text_RA.TabIndex = 3
                    Text_RB.TabIndex = 4
                    Text_TBA.TabIndex = 5
                    Text_TBB.TabIndex = 6
            End Select
            ' These widths apply in every layout, using the espacement chosen above: 63, 51 or 43
            ' pixels.
            LabelPer1.Width = espacement * 2 + 1
            TextLabA1.Width = espacement
            TextLabB1.Width = espacement
            Text_RMA.Width = espacement
            Text_RMB.Width = espacement
            LabelScore1.Width = espacement * 2 + 1
            TextLabA4.Width = espacement
            TextLabB4.Width = espacement
            Text_RA.Width = espacement
            Text_RB.Width = espacement
            LabelScore2.Width = espacement * 2 + 1
            TextLabA5.Width = espacement
            TextLabB5.Width = espacement
            Text_P1A.Width = espacement
            Text_P1B.Width = espacement
            LabelScore3.Width = espacement * 2 + 1
            TextLabA6.Width = espacement
            TextLabB6.Width = espacement
            Text_P2A.Width = espacement
            Text_P2B.Width = espacement
            LabelScore4.Width = espacement * 2 + 1
            TextLabA7.Width = espacement
            TextLabB7.Width = espacement
            Text_TBA.Width = espacement
            Text_TBB.Width = espacement
            ' New columns get a style each until there are as many styles as columns.
            Do While table2.ColumnStyles.Count < table2.ColumnCount
                table2.ColumnStyles.Add(New ColumnStyle())
            Loop
            ' Integer division spreads the width equally: 5 columns give 20% each, 6 give 16% and
            ' 7 give 14%, so the total can fall short of 100%.
            For Each cols As ColumnStyle In table2.ColumnStyles
                cols.SizeType = SizeType.Percent
                cols.Width = 100 \ table2.ColumnCount
            Next
            Dim scale As New SizeF(1.0F, 1.0F)

            Me.Refresh()
            ' A zero score shows as an empty box rather than "0". Index 0 of sc_per_rec and
            ' sc_per_vis holds the first period or the half.
            If .sc_per_rec(0) > 0 Then Text_RMA.Text = .sc_per_rec(0) Else Text_RMA.Text = ""
            If .sc_per_vis(0) > 0 Then Text_RMB.Text = .sc_per_vis(0) Else Text_RMB.Text = ""
            ' The period 2 boxes are filled only when there are at least three periods, and the
            ' period 3 boxes only when there are four or more.
            If .sc_per_vis.Count > 2 Then
                If .sc_per_rec(1) > 0 Then Text_RP2A.Text = .sc_per_rec(1) Else Text_RP2A.Text = ""
                If .sc_per_vis(1) > 0 Then Text_RP2B.Text = .sc_per_vis(1) Else Text_RP2B.Text = ""
            End If
            If .sc_per_vis.Count > 3 Then
                If .sc_per_rec(2) > 0 Then Text_RP3A.Text = .sc_per_rec(2) Else Text_RP3A.Text = ""
                If .sc_per_vis(2) > 0 Then Text_RP3B.Text = .sc_per_vis(2) Else Text_RP3B.Text = ""
            End If
            ' The final score also goes to Label_SF_Rec and Label_SF_Vis, and both are cleared
            ' when the score is zero.
            If .sc_Fi_rec > 0 Then
                Text_RA.Text = .sc_Fi_rec
                Label_SF_Rec.Text = .sc_Fi_rec
            Else
                Text_RA.Text = ""
                Label_SF_Rec.Text = ""
            End If
            If .sc_Fi_vis > 0 Then
                Text_RB.Text = .sc_Fi_vis
                Label_SF_Vis.Text = .sc_Fi_vis
            Else
                Text_RB.Text = ""
                Label_SF_Vis.Text = ""
            End If
            ' The extra-time and Text_TBA/Text_TBB boxes are written only when the value is
            ' positive; otherwise they keep whatever text they already hold.
            If .sc_Pr1_rec > 0 Then
                Text_P1A.Text = .sc_Pr1_rec
            End If
            If .sc_Pr1_vis > 0 Then
                Text_P1B.Text = .sc_Pr1_vis
            End If
            If .sc_Pr2_rec > 0 Then
                Text_P2A.Text = .sc_Pr2_rec
            End If
            If .sc_Pr2_vis > 0 Then
                Text_P2B.Text = .sc_Pr2_vis
            End If
            If .sc_Tb_rec > 0 Then
                Text_TBA.Text = .sc_Tb_rec
            End If
            If .sc_Tb_vis > 0 Then
                Text_TBB.Text = .sc_Tb_vis
            End If
            ' The groups move into the new panel at the columns set above, and the new panel
            ' takes the place of the previous one, whose anchor, size, location, font and colours
            ' it took. From here TableResult refers to it.
            For Each groupe As Control In TableResult.Controls.Cast(Of Control).ToArray()
                ' Iterating over the array copy matters because adding a group to table2 removes
                ' it from TableResult.Controls. The column stored by SetColumn above is read back
                ' with GetColumn, and every group goes into row 0.
                table2.Controls.Add(groupe, table2.GetColumn(groupe), 0)
            Next
            ' The new panel is placed in the same parent before the old one is disposed. The old
            ' panel has already been emptied of its groups by then, so disposing it does not
            ' dispose them.
            TableResult.Parent.Controls.Add(table2)
            TableResult.Dispose()
            table2.ResumeLayout()
            TableResult = table2
            TableResult.Visible = True
            TableResult.PerformLayout()
            TableResult.Refresh()
            Me.Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Import is refused while the sheet is locked unless unlocking has been forced. Otherwise
    ''' MajDataTable runs under a wait cursor.
    ''' </summary>
    Private Sub Button_ImportTable_Click(sender As Object, e As EventArgs) Handles Button_ImportTable.Click

        If Verrou_Feuille And Force_deverrouillage = False Then
            MsgBox("Vous devez déverrouiller la feuille pour pouvoir importer les données tables")
        Else
            Cursor.Current = Cursors.WaitCursor
            MajDataTable()

            Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Opens a sheet through OuvreFeuilleTable2; the next handler uses OuvreFeuilleTable instead.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click

        OuvreFeuilleTable2()

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click

        OuvreFeuilleTable()
    End Sub

    ''' <summary>
    ''' List indexes 0, 1 and 2 map to the statuses "JOUE", "NON JOUE" and "ARRETE". Any other
    ''' index, such as -1 when the list is cleared, leaves statut unchanged.
    ''' </summary>
    Private Sub Select_statut_match_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Select_statut_match.SelectedIndexChanged

        With FeuilleEdite
            Select Case Select_statut_match.SelectedIndex
                Case 0
                    FeuilleEdite.statut = "JOUE"
                Case 1
                    ' "NON JOUE" is accepted only when both final scores are zero and neither team
                    ' has a forfeit. For example, a 0-0 score with forfait_V set is refused.
                    If .sc_Fi_rec = 0 And .sc_Fi_vis = 0 And .forfait_R = False And .forfait_V = False Then
                        FeuilleEdite.statut = "NON JOUE"
                    Else
                        MsgBox("Impossible de sélectionner un statut Non Joué en présence d'un score saisi")
                        ' Setting the index back to 0 raises this event again, which then stores
                        ' "JOUE" as the status.
                        Select_statut_match.SelectedIndex = 0
                    End If
                Case 2
                    FeuilleEdite.statut = "ARRETE"
            End Select
        End With

    End Sub

    Private Sub off_6_Label_Click(sender As Object, e As EventArgs) Handles off_6_Label.Click

    End Sub
End Class
