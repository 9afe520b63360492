Imports System.Windows.Forms
Imports OleDb


''' <summary>
''' Login form with two routes: a typed login and password, or a key read from a drive through
''' Cryptage.ListeClef. Both routes fill the fields of util_en_cours, call TestConnexion, possibly
''' switch the database with Change_Base, then close the form.
''' </summary>
Public Class Form_Connexion
    Private listecleflue As Cryptage.ListeClef
    Private util_en_cours As selrivan.utilisfeuille
    ''' <summary>
    ''' Passed to Change_Base on every route, but only the list-selection route checks it first,
    ''' skipping the switch when it is True.
    ''' </summary>
    Public BaseInit As Boolean = False
    Private Sub FormConnexion_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        GroupBoxSelClef.Visible = False
        ListBoxClef.Items.Clear()
        GroupConnexion.Visible = True
        ' The handlers below fill in the fields of this user object taken from SaisieFeuilles.
        util_en_cours = SaisieFeuilles.util_en_cours
        listecleflue = New Cryptage.ListeClef()


    End Sub

    Private Sub ButtonImportUsb_Click(sender As Object, e As EventArgs) Handles ButtonImportUsb.Click
        Dim cleflue As Cryptage.Clef

        Dim mydata As New OleDbDataAdapter()
        Dim mydataset As New DataSet()
        GroupConnexion.Visible = False
        GroupBoxSelClef.Visible = True
        ' The number of keys found picks the route. Zero keys shows an error and returns to the
        ' login panel. One key connects at once. Several keys are listed so the user can choose
        ' one.
        listecleflue.InitListeFiltre("", 1)
        If listecleflue.listeclef.Count <= 0 Then
            traiterreur(False, "Pas de clef détectée", True)
            GroupBoxSelClef.Visible = False
            GroupConnexion.Visible = True
            Exit Sub
        End If
        If listecleflue.listeclef.Count = 1 Then
            ' The database stays open for chercheID and TestConnexion. The DeconnecteBase after
            ' the Try also runs when the connection fails.
            ConnecteBase("")
            cleflue = listecleflue.listeclef(0)
            Try

                util_en_cours.login = cleflue.Login
                ' Keys already hold the MD5 form of the password, which matches what ButtonConnect
                ' computes from typed text.
                util_en_cours.password = cleflue.md5Password
                util_en_cours.connecte = False

                util_en_cours.lic = New selrivan.lic()
                util_en_cours.lic.LIC_ID = cleflue.LIC_ID
                util_en_cours.lic.nom = cleflue.Nom
                util_en_cours.lic.prenom = cleflue.Prenom
                util_en_cours.OkSelrivan = cleflue.OkSelrivan
                util_en_cours.struct = Data.listestructures.chercheID(cleflue.STR_ID)
                TestConnexion(util_en_cours.login, util_en_cours.password)
                DeconnecteBase()

                ' Only a structure of type 4 switches the database, using the path of the drive
                ' the key came from.
                If Not IsNothing(util_en_cours.struct) AndAlso util_en_cours.struct.STR_TYP = 4 Then Change_Base(util_en_cours.struct.STR_NUM, BaseInit, cleflue.drive.path)
                SaisieFeuilles.affmenu()
                Close()
            Catch ex As Exception
                traiterreur(True, "Erreur de connexion " & vbCrLf & ex.Message, True)
            End Try
            DeconnecteBase()

        Else
            ListBoxClef.Items.Clear()
            ' Items are added in the same order as listeclef, so ButtonSelClef can use
            ' SelectedIndex directly as an index into listeclef.
            For Each cleflue In listecleflue.listeclef
                With cleflue


                    If IsNothing(Data.listestructures.chercheID(.STR_ID)) Then
                        ListBoxClef.Items.Add(.Nom + " " + .Prenom)

                    Else
                        ListBoxClef.Items.Add(.Nom + " " + .Prenom + " -> " + Data.listestructures.chercheID(.STR_ID).STR_NOM)

                    End If
                End With
            Next


        End If
    End Sub

    Private Sub ButtonConnect_Click(sender As Object, e As EventArgs) Handles ButtonConnect.Click
        util_en_cours.login = TextBox_Login.Text

        ' The password is encoded and hashed here so it has the same form as the md5Password
        ' stored on keys.
        Dim test As String = UTF8.encode(TextBoxPassword.Text)
        util_en_cours.password = MD5(test)

        TestConnexion(util_en_cours.login, util_en_cours.password)
        If util_en_cours.OkSelrivan Then
            If util_en_cours.struct.STR_TYP = 4 Then Change_Base(util_en_cours.struct.STR_NUM, BaseInit, "")
        End If
        Close()
    End Sub

    Private Sub ButtonSelClef_Click(sender As Object, e As EventArgs) Handles ButtonSelClef.Click

        ' SelectedIndex is -1 when nothing is selected, so the click does nothing.
        If ListBoxClef.SelectedIndex >= 0 Then
            Dim ind = ListBoxClef.SelectedIndex
            Dim cleflue As Cryptage.Clef
            cleflue = listecleflue.listeclef(ListBoxClef.SelectedIndex)


            util_en_cours.login = cleflue.Login
            util_en_cours.password = cleflue.md5Password
            util_en_cours.connecte = False

            util_en_cours.lic = New selrivan.lic()
            util_en_cours.lic.LIC_ID = cleflue.LIC_ID
            util_en_cours.lic.nom = cleflue.Nom
            util_en_cours.lic.prenom = cleflue.Prenom
            util_en_cours.OkSelrivan = cleflue.OkSelrivan
            util_en_cours.struct = Data.listestructures.chercheID(cleflue.STR_ID)
            TestConnexion(util_en_cours.login, util_en_cours.password)

            ' Unlike the single-key route, no ConnecteBase/DeconnecteBase pair surrounds
            ' TestConnexion here.
            If Not IsNothing(util_en_cours.struct) AndAlso util_en_cours.struct.STR_TYP = 4 And Not BaseInit Then Change_Base(util_en_cours.struct.STR_NUM, BaseInit, cleflue.drive.path)
            SaisieFeuilles.affmenu()
            Close()
        End If

    End Sub

    Private Sub ButtonAbandon_Click(sender As Object, e As EventArgs) Handles ButtonAbandon.Click
        ' Closes without changing util_en_cours.
        Close()
    End Sub
End Class
