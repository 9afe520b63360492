''' <summary>
''' Lists the dated database files in ListeBaseSelect and lets the user choose one. The chosen entry
''' is swapped into position 0, so the caller reads it from ListeBaseSelect(0) when SelectedBase is
''' 0. SelectedBase stays at -1 on cancel.
''' </summary>
Public Class Form_SelectBase


    Public ListeBaseSelect() As selrivan.DetFich = {}
    Public SelectedBase As Integer = -1

    Dim listeIndex() As Integer

    Private Sub Form_SelectBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim compt As Integer
        ListBoxBase.Items.Clear()
        compt = 0
        ' listeIndex maps a list row to an array position, because entries dated Date.MinValue are
        ' skipped. For example, with entry 0 undated and entry 1 dated, row 0 maps to 1.
        ReDim listeIndex(ListeBaseSelect.Count)
        For Each detfile As selrivan.DetFich In ListeBaseSelect
            Try

                If detfile.DateFich <> Date.MinValue Then
                    listeIndex(ListBoxBase.Items.Count) = compt
                    If IsNothing(fonctionsfeuille.Data.listestructures.chercheNum(detfile.Nomfich)) Then
                        ListBoxBase.Items.Add(Format(detfile.DateFich, "dd/MM/yyyy HH:mm") & "  --- " & detfile.Nomfich & " --- ")
                    Else
                        ListBoxBase.Items.Add(Format(detfile.DateFich, "dd/MM/yyyy HH:mm") & "  --- " & detfile.Nomfich & " --- " & fonctionsfeuille.Data.listestructures.chercheNum(detfile.Nomfich).STR_NOM)
                    End If
                End If


            Catch ex As Exception
                ListBoxBase.Items.Add("Format Base erroné")
            End Try
            compt = compt + 1

        Next

    End Sub

    Private Sub ButtonAbort_Click(sender As Object, e As EventArgs) Handles ButtonAbort.Click

        SelectedBase = -1
        Me.Close()
    End Sub

    Private Sub ButtonSelect_Click(sender As Object, e As EventArgs) Handles ButtonSelect.Click
        Dim fichierswap As selrivan.DetFich
        If ListBoxBase.SelectedIndex >= 0 Then

            SelectedBase = listeIndex(ListBoxBase.SelectedIndex)

            ' Swapping puts the chosen base first and moves the old first entry to the chosen
            ' slot; SelectedBase is then reset to 0 to match.
            fichierswap = ListeBaseSelect(0)
            ListeBaseSelect(0) = ListeBaseSelect(SelectedBase)
            ListeBaseSelect(SelectedBase) = fichierswap
            SelectedBase = 0

            Me.Close()
        Else
            ' Pressing select with no row chosen leaves the dialog open with SelectedBase at -1.
            SelectedBase = -1
        End If

    End Sub

End Class
