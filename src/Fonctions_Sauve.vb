' Saves an edited selrivan.feuille into the OleDb database reached through connex. SauveFeuilleMdb
' is the one public entry and calls every private helper in a fixed order. It writes the main
' feuilles row, then each team's player, official and medical rows, then signatures and expense
' rows, and finally one FEUILLE_EXT_FEX row. Most child tables are rebuilt by deleting the sheet's
' rows and then adding fresh rows through an OleDbDataAdapter, whose OleDbCommandBuilder derives
' the INSERT from the SELECT. XML_JOUEURS_FEUILLE is shared state: it is reset at the start, grows
' as players and officials are written, and is stored at the end.
Imports OleDb
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel
Imports System.Xml
Imports System.CodeDom.Compiler
Module Fonctions_Sauve
    ''' <summary>
    ''' Holds one &lt;JOU&gt; fragment for each saved player or official of both teams.
    ''' SauveFeuilleMdb empties it before anything is appended and writes it to FEUILLE_EXT_FEX only
    ''' after all four player and official calls, so those calls must keep their place. Because it
    ''' is module-wide, two saves running at the same time would mix their fragments.
    ''' </summary>
    Private XML_JOUEURS_FEUILLE As String = ""
    ''' <summary>
    ''' Deletes every injury row of the sheet so that the later SauveBlessure calls, which only ever
    ''' insert, start from an empty set for this FEM_ID. SauveFeuilleMdb calls it once FEM_ID is
    ''' final and before any role or player injury is written.
    ''' </summary>
    Private Sub RazBlessures(Feuilledite As selrivan.feuille)
        Dim cmd As New OleDbCommand
        Try
            Dim sql_del As String = "DELETE  * from BLESSURES_BLE where FEM_ID=" & Feuilledite.FEM_ID
            cmd.Connection = connex
            cmd.CommandText = sql_del
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            traiterreur(False, "Erreur Raz Blessures " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one BLESSURES_BLE row for a licensee on this sheet, carrying the injury fields, the
    ''' concussion text, or both. It never updates an existing row: the SELECT only supplies the
    ''' schema for the command builder, and a second call for the same licensee adds a second row.
    ''' That is why RazBlessures must run first.
    ''' </summary>
    Private Sub SauveBlessure(licencie As selrivan.lic, feuille_ed As selrivan.feuille)
        Dim Sqlcmd As New OleDbCommand
        Dim SqlCharge As String
        Dim adapt As New OleDbDataAdapter
        Dim data As New DataSet
        Try
            ' Nothing is written when there is neither an injury object nor any concussion. VB's
            ' And evaluates both sides, so Commotions is read even when blessure is Nothing.
            If IsNothing(licencie.blessure) And licencie.Commotions.Count <= 0 Then

            Else
                SqlCharge = "SELECT * from BLESSURES_BLE where FEM_ID=" & feuille_ed.FEM_ID & " and LIC_ID=" & licencie.LIC_ID
                adapt.SelectCommand = New OleDbCommand(SqlCharge, connex)
                Dim maj As New OleDbCommandBuilder(adapt)
                adapt.Fill(data)
                Dim R As DataRow

                If IsNothing(licencie) Then
                    R = Nothing
                Else
                    ' Rows.Add() with no values appends a blank row in the Added state. Only rows
                    ' in that state become INSERTs at adapt.Update; rows loaded by Fill are left
                    ' as they are.
                    R = data.Tables(0).Rows.Add()
                    R("FEM_ID") = feuille_ed.FEM_ID
                    R("LIC_ID") = licencie.LIC_ID
                    R("CON_ID") = feuille_ed.conclusion.CON_ID
                    If Not IsNothing(licencie.blessure) Then
                        R("BLE_COMMENT") = licencie.blessure.commentaire
                        ' localisation is stored flattened, with its elements joined by commas;
                        ' for example, the elements "A" and "B" give "A,B".
                        R("BLE_LOCALISATION") = String.Join(",", licencie.blessure.localisation)
                        R("BLE_INTERVENTION") = licencie.blessure.intervention_med
                        R("BLE_EVACUATION") = licencie.blessure.evacuation
                    End If
                    ' Concussions go into BLE_MEDICAL as the string from EcritStrCommotions,
                    ' whether or not an injury object exists, so a row may hold only one of the
                    ' two parts.
                    If licencie.Commotions.Count > 0 Then
                        R("BLE_MEDICAL") = licencie.EcritStrCommotions
                    End If
                    R("DATE_MAJ") = DATE_MYSQL
                End If
                ' Sends the single added row through the INSERT that the command builder derived
                ' from the SELECT.
                adapt.Update(data)
                data.Dispose()
                adapt.Dispose()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur sauvegarde blessure  " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the sheet's FEUILLES_LNP rows so that SauveLNP rebuilds them from the current state
    ''' of every licensee.
    ''' </summary>
    Private Sub RazLNP(Feuilledite As selrivan.feuille)
        Dim cmd As New OleDbCommand
        Try
            Dim sql_del As String = "DELETE  * from FEUILLES_LNP where FEM_ID=" & Feuilledite.FEM_ID
            cmd.Connection = connex
            cmd.CommandText = sql_del
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            traiterreur(False, "Erreur Raz FEUILLES_LNP " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Records an LNP row for a licensee whose LNP is True, at most once per sheet and licensee.
    ''' Unlike SauveBlessure, it checks for an existing row first, so a person saved under several
    ''' roles still yields a single row.
    ''' </summary>
    Private Sub SauveLNP(licencie As selrivan.lic, feuille_ed As selrivan.feuille)
        Dim Sqlcmd As New OleDbCommand
        Dim SqlCharge As String
        Dim adapt As New OleDbDataAdapter
        Dim data As New DataSet
        Try
            ' Exit Sub inside Try leaves without touching the database when the flag is False, so
            ' licensees without LNP get no row at all.
            If licencie.LNP = False Then Exit Sub
            SqlCharge = "SELECT * from FEUILLES_LNP where FEM_ID=" & feuille_ed.FEM_ID & " and LIC_ID=" & licencie.LIC_ID
            adapt.SelectCommand = New OleDbCommand(SqlCharge, connex)
            Dim maj As New OleDbCommandBuilder(adapt)
            adapt.Fill(data)
            ' An existing row for this FEM_ID and LIC_ID means the flag is already recorded.
            ' Returning here keeps repeated calls from adding duplicates.
            If data.Tables(0).Rows.Count > 0 Then
                data.Dispose()
                adapt.Dispose()
                Return
            End If

            Dim R As DataRow
            If IsNothing(licencie) Then
                R = Nothing
            Else
                R = data.Tables(0).Rows.Add()
                R("FEM_ID") = feuille_ed.FEM_ID
                R("LIC_ID") = licencie.LIC_ID
                ' LNP is always True at this point, given the early exit above.
                R("LNP") = licencie.LNP
                R("DATE_MAJ") = DATE_MYSQL
            End If
            adapt.Update(data)
            data.Dispose()
            adapt.Dispose()
        Catch ex As Exception
            traiterreur(False, "Erreur sauvegarde LNP " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one player or official to XML_JOUEURS_FEUILLE. TYPJOU is the plain concatenation of
    ''' typeJou, the team letter passed in and pos. For example, numero 7, typeJou "J", typeq "R"
    ''' and pos 2 give
    ''' &lt;JOU&gt;&lt;NUM&gt;7&lt;/NUM&gt;&lt;TYPJOU&gt;JR2&lt;/TYPJOU&gt;&lt;/JOU&gt;.
    ''' </summary>
    Private Sub MAJ_XML_JOUEUR(ByRef joueur As selrivan.jou, typeq As String)
        XML_JOUEURS_FEUILLE &= "<JOU>" _
                            & "<NUM>" & joueur.numero & "</NUM>" _
                            & "<TYPJOU>" & joueur.typeJou & typeq & joueur.pos & "</TYPJOU>" _
                            & "</JOU>"
    End Sub
    ''' <summary>
    ''' Rewrites one team's player rows. It deletes that team's joueurs_feuilles rows for the sheet,
    ''' reloads the now empty set to get the schema, adds one row per eligible player and sends them
    ''' all in a single Update. For each player written, it also saves the injury and appends the
    ''' XML fragment, so RazBlessures must have run beforehand. TypEq serves only as the team letter
    ''' in the XML.
    ''' </summary>
    Private Sub SauveJoueursFeuille(ByRef equipe As selrivan.equipe, ByRef ListeJou As selrivan.listejoueurs, Feuilledite As selrivan.feuille, TypEq As String)
        Dim j As selrivan.jou
        Dim Sqlcmd As New OleDbCommand
        Dim SqlCharge As String
        Dim adapt As New OleDbDataAdapter
        Dim data As New DataSet
        Try

            'REMIS EN USAGE LE 25 Mars le 20/11/2017 car génère des doublons
            SqlCharge = "DELETE * from joueurs_feuilles where FEM_ID=" & Feuilledite.FEM_ID & " and GEQ_NUM=" & equipe.GEQ_ID
            ' Deleting by FEM_ID and GEQ_NUM first makes the save a full replacement for this team
            ' only. The other team's rows, under another GEQ_NUM, are untouched.
            Sqlcmd.Connection = connex
            Sqlcmd.CommandText = SqlCharge
            Sqlcmd.ExecuteNonQuery()
            'FIN REMIS EN USAGE

            SqlCharge = "SELECT * from joueurs_feuilles where FEM_ID=" & Feuilledite.FEM_ID & " and GEQ_NUM=" & equipe.GEQ_ID
            ' The SELECT uses the same filter as the DELETE, so Fill returns an empty table with
            ' the right columns. The command builder needs this SELECT to derive the INSERT used
            ' by Update.
            adapt.SelectCommand = New OleDbCommand(SqlCharge, connex)
            Dim Maj As New OleDbCommandBuilder(adapt)
            adapt.Fill(data)
            Dim Idarb As Integer
            Dim IdJntS As Integer
            Dim R As DataRow
            ' The ids of the first referee and of joueur_non_tire_sort are excluded from the team
            ' rows. When either is absent its id becomes 0, so a player whose LIC_ID is 0 is also
            ' skipped.
            If Not IsNothing(Feuilledite.arbitre1) Then Idarb = Feuilledite.arbitre1.LIC_ID Else Idarb = 0
            If Not IsNothing(Feuilledite.joueur_non_tire_sort) Then IdJntS = Feuilledite.joueur_non_tire_sort.LIC_ID Else IdJntS = 0
            For Each j In ListeJou.listeJou

                ' Empty slots (Nothing, or no lic) are skipped. For example, with Idarb 120 and
                ' IdJntS 0, a player with LIC_ID 120 is not stored, while one with 121 is.
                If Not IsNothing(j) AndAlso Not IsNothing(j.lic) AndAlso (j.lic.LIC_ID <> Idarb And j.lic.LIC_ID <> IdJntS) Then
                    R = data.Tables(0).Rows.Add()
                    R("FEM_ID") = Feuilledite.FEM_ID
                    R("LIC_ID") = j.lic.LIC_ID
                    R("EJO_NUM_JOUEUR") = j.numero
                    R("EJO_INDIC_CAPITAINE") = j.capitaine
                    ' Three groups of counters are stored: the unsuffixed fields and those
                    ' suffixed 2 and 3 each go to the matching EJO_ columns, one to one.
                    R("EJO_NB_BUTS") = j.buts
                    R("EJO_NB_DBL") = j.dbl
                    R("EJO_NB_7M") = j._7m
                    R("EJO_NB_ARRETS") = j.arrets
                    R("EJO_NB_TIRS") = j.tirs
                    R("EJO_NB_BUTS2") = j.buts2
                    R("EJO_NB_DBL2") = j.dbl2
                    R("EJO_NB_7M2") = j._7m2
                    R("EJO_NB_ARRETS2") = j.arrets2
                    R("EJO_NB_TIRS2") = j.tirs2
                    R("EJO_NB_BUTS3") = j.buts3
                    R("EJO_NB_DBL3") = j.dbl3
                    R("EJO_NB_7M3") = j._7m3
                    R("EJO_NB_ARRETS3") = j.arrets3
                    R("EJO_NB_TIRS3") = j.tirs3
                    R("EJO_NB_AVERTISSEMENT") = j.avert
                    R("EJO_NB_2MN") = j.nb_2mn
                    R("EJO_INDIC_DISQUALIFICATION") = j.disqal
                    R("EJO_INDIC_RAPPORT") = j.rapport
                    R("TPS_JEU") = j.TpsJeu
                    R("GEQ_NUM") = equipe.GEQ_ID
                    R("LIC_NUM_LICENCE") = j.lic.NumLicence
                    R("IND_NOM") = j.lic.nom
                    R("IND_PRENOM") = j.lic.prenom
                    R("LNP") = j.lic.LNP
                    R("DATE_MAJ") = DATE_MYSQL
                    ' The injury is inserted at once through its own adapter, before this team's
                    ' rows are sent by the Update after the loop. A failure in SauveBlessure is
                    ' caught inside it and does not stop the loop.
                    SauveBlessure(j.lic, Feuilledite)
                    MAJ_XML_JOUEUR(j, TypEq)
                End If
            Next
            ' One Update inserts every added row. Because the DELETE above has already run, a
            ' failure here leaves the team without the rows that were not inserted.
            adapt.Update(data)
            data.Dispose()
            adapt.Dispose()
        Catch ex As Exception
            traiterreur(False, "Erreur sauvegarde joueurs feuille  " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites one team's officials in officiels_feuilles from the first NB_off slots of the list;
    ''' the slots after them are read by SauveMedecinsFeuille. It follows the same delete, reload,
    ''' add and Update sequence as SauveJoueursFeuille and also saves injuries and XML fragments,
    ''' but excludes no referee.
    ''' </summary>
    Private Sub SauveOfficielsFeuille(ByRef equipe As selrivan.equipe, ByRef ListeJou As selrivan.listejoueurs, feuilledite As selrivan.feuille, TypEq As String)
        Dim j As selrivan.jou
        Dim Sqlcmd As New OleDbCommand
        Dim SqlCharge As String
        Dim adapt As New OleDbDataAdapter
        Dim data As New DataSet
        Try

            'REMIS EN USAGE LE 25 Mars le 20/11/2017 car génère des doublons
            SqlCharge = "DELETE * from officiels_feuilles where FEM_ID=" & feuilledite.FEM_ID & " and GEQ_NUM=" & equipe.GEQ_ID
            ' Clearing this team's official rows first keeps a second save from doubling them.
            Sqlcmd.Connection = connex
            Sqlcmd.CommandText = SqlCharge
            Sqlcmd.ExecuteNonQuery()
            'FIN REMIS EN USAGE

            SqlCharge = "SELECT * from officiels_feuilles where FEM_ID=" & feuilledite.FEM_ID & " and GEQ_NUM=" & equipe.GEQ_ID
            adapt.SelectCommand = New OleDbCommand(SqlCharge, connex)
            Dim Maj As New OleDbCommandBuilder(adapt)
            adapt.Fill(data)
            Dim R As DataRow

            ' Walks the fixed official slots 0 to NB_off - 1; for example, NB_off 4 reads indices
            ' 0 to 3. With NB_off 0 the loop does nothing. An NB_off larger than the list raises
            ' an exception, caught below before Update runs, so no official of this team is saved.
            For i = 0 To (feuilledite.conclusion.champ.NB_off - 1)
                j = ListeJou.listeJou(i)
                If Not IsNothing(j) AndAlso Not IsNothing(j.lic) Then
                    R = data.Tables(0).Rows.Add()
                    R("FEM_ID") = feuilledite.FEM_ID
                    R("LIC_ID") = j.lic.LIC_ID
                    R("EOF_INDIC_RESPONSABLE") = j.responsable
                    R("EOF_NB_AVERTISSEMENT") = j.avert
                    R("EOF_NB_2MN") = j.nb_2mn
                    R("EOF_INDIC_DISQUALIFICATION") = j.disqal
                    R("GEQ_NUM") = equipe.GEQ_ID
                    R("LIC_NUM_LICENCE") = j.lic.NumLicence
                    R("IND_NOM") = j.lic.nom
                    R("IND_PRENOM") = j.lic.prenom
                    R("DATE_MAJ") = DATE_MYSQL
                    R("LNP") = j.lic.LNP
                    SauveBlessure(j.lic, feuilledite)
                    MAJ_XML_JOUEUR(j, TypEq)
                End If
            Next
            adapt.Update(data)
            data.Dispose()
            adapt.Dispose()
        Catch ex As Exception
            traiterreur(False, "Erreur sauvegarde officiels feuille  " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the two medical slots of one team in the medecins table. Unlike the other tables,
    ''' EMF_ID is assigned here: the current maximum over the whole table is read and then
    ''' incremented for each row added. It also saves LNP rows for these people, but no injury and
    ''' no XML fragment.
    ''' </summary>
    Private Sub SauveMedecinsFeuille(ByRef equipe As selrivan.equipe, ByRef listejou As selrivan.listejoueurs, Feuilledite As selrivan.feuille)
        Dim j As selrivan.jou
        Dim Sqlcmd As New OleDbCommand
        Dim SqlCharge As String = ""
        Dim adapt As New OleDbDataAdapter
        Dim data As New DataSet
        Dim DernierId As Long
        Dim typmed() As String
        ' typmed maps, in order, the two slots after the officials to the codes "K" and "M".
        typmed = {"K", "M"}
        Try
            SqlCharge = "DELETE * from medecins where FEM_ID=" & Feuilledite.FEM_ID & " and GEQ_NUM=" & equipe.GEQ_ID

            Sqlcmd.Connection = connex
            Sqlcmd.CommandText = SqlCharge
            Sqlcmd.ExecuteNonQuery()


            ' MAX over an empty table returns DBNull, and converting that to Long throws; the
            ' inner Catch turns it into 0, so the first id becomes 1. The maximum is read after
            ' the DELETE, so ids freed by that DELETE can be handed out again.
            Try
                SqlCharge = "SELECT MAX(EMF_ID) from medecins "
                Sqlcmd.CommandText = SqlCharge
                DernierId = Sqlcmd.ExecuteScalar()
            Catch ex As Exception
                DernierId = 0
            End Try

            SqlCharge = "SELECT * from  medecins where FEM_ID=" & Feuilledite.FEM_ID & " and GEQ_NUM=" & equipe.GEQ_ID
            adapt.SelectCommand = New OleDbCommand(SqlCharge, connex)
            Dim Maj As New OleDbCommandBuilder(adapt)
            adapt.Fill(data)
            Dim R As DataRow

            ' Reads the two slots right after the officials. With NB_off 4, that means indices 4
            ' and 5, which typmed(i - NB_off) maps to "K" and "M"; with a current maximum of 10
            ' they get EMF_ID 11 and 12. An empty slot uses up no id.
            For i = Feuilledite.conclusion.champ.NB_off To (Feuilledite.conclusion.champ.NB_off - 1 + 2)
                j = listejou.listeJou(i)
                If Not IsNothing(j) AndAlso Not IsNothing(j.lic) Then
                    R = data.Tables(0).Rows.Add()
                    DernierId = DernierId + 1
                    R("EMF_ID") = DernierId
                    R("FEM_ID") = Feuilledite.FEM_ID
                    R("LIC_ID") = j.lic.LIC_ID
                    R("GEQ_NUM") = equipe.GEQ_ID
                    R("NUM_LICENCE") = j.lic.NumLicence
                    R("NOM") = j.lic.nom
                    R("PRENOM") = j.lic.prenom
                    R("NOM_EPOUSE") = j.lic.nom_epouse
                    R("DATE_MAJ") = DATE_MYSQL
                    R("TYPMED") = typmed(i - Feuilledite.conclusion.champ.NB_off)
                    ' Only the LNP flag is saved for medical staff. RazLNP has already cleared the
                    ' sheet's LNP rows earlier in the save.
                    SauveLNP(j.lic, Feuilledite)
                End If
            Next
            adapt.Update(data)
            data.Dispose()
            adapt.Dispose()
        Catch ex As Exception
            ' SqlCharge holds the last statement built, so the message shows which step failed.
            traiterreur(False, "Erreur sauvegarde medecins : " & SqlCharge & vbCrLf & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Signature rows are keyed by CON_ID, not FEM_ID. This delete empties them so that the
    ''' thirteen SauveSignature calls that follow re-insert the current set.
    ''' </summary>
    Private Sub RazSignature(Feuilledite As selrivan.feuille)
        Dim cmd As New OleDbCommand
        Try
            Dim sql_del As String = "DELETE  * from SIGNATURES_SGN where CON_ID=" & Feuilledite.conclusion.CON_ID
            cmd.Connection = connex
            cmd.CommandText = sql_del
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            traiterreur(False, "Erreur Raz Signatures " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the sheet's expense rows before the SauveFrais calls, which only insert.
    ''' </summary>
    Private Sub RazFrais(Feuilledite As selrivan.feuille)
        Dim cmd As New OleDbCommand
        Try
            Dim sql_del As String = "DELETE  * from indemnites_feuille where FEM_ID=" & Feuilledite.FEM_ID
            cmd.Connection = connex
            cmd.CommandText = sql_del
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            traiterreur(False, "Erreur Raz Frais " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one SIGNATURES_SGN row for a signature whose lic is set, tagged with typsign such as
    ''' "ARB1". Signatures without a licensee are not stored.
    ''' </summary>
    Private Sub SauveSignature(ByRef sign As selrivan.signature, Feuilledite As selrivan.feuille, typsign As String)
        Dim Sqlcmd As New OleDbCommand
        Dim SqlCharge As String = ""
        Dim adapt As New OleDbDataAdapter
        Dim data As New DataSet
        Try

            If Not IsNothing(sign.lic) Then
                ' Any rows already present for the CON_ID are loaded but left unchanged, so Update
                ' sends only the new one.
                SqlCharge = "SELECT * from SIGNATURES_SGN where CON_ID=" & Feuilledite.conclusion.CON_ID
                adapt.SelectCommand = New OleDbCommand(SqlCharge, connex)
                Dim Maj As New OleDbCommandBuilder(adapt)
                adapt.Fill(data)
                Dim R As DataRow
                R = data.Tables(0).Rows.Add()
                R("CON_ID") = Feuilledite.conclusion.CON_ID
                R("LIC_ID") = sign.lic.LIC_ID
                R("TYP_SGN") = typsign
                R("VALEUR") = sign.ACTIVE
                R("MD5_PASSWORD") = sign.MD5_PASSWORD
                R("USB_ID") = sign.USB_ID
                R("DATE_MAJ") = DATE_MYSQL
                'Il faut décharger les RowState
                adapt.Update(data)
                data.Dispose()
                adapt.Dispose()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur sauvegarde signature : " & SqlCharge & vbCrLf & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one indemnites_feuille row for a paid person. The row is written only when the Frais
    ''' has a licensee and Indfrais is above zero, so an entry with only Indkil filled is not saved.
    ''' The person is identified by the licensee's IND_ID rather than LIC_ID.
    ''' </summary>
    Private Sub SauveFrais(ByRef fraislic As selrivan.Frais, Feuilledite As selrivan.feuille)
        Dim SqlCmd As New OleDbCommand
        Dim SqlCharge As String = ""
        Dim Adapt As New OleDbDataAdapter
        Dim data As New DataSet
        Try
            If Not IsNothing(fraislic.lic) And fraislic.Indfrais > 0.0 Then
                SqlCharge = "SELECT * from indemnites_feuille where FEM_ID=" & Feuilledite.FEM_ID
                Adapt.SelectCommand = New OleDbCommand(SqlCharge, connex)
                Dim Maj As New OleDbCommandBuilder(Adapt)
                Adapt.Fill(data)
                Dim R As DataRow
                R = data.Tables(0).Rows.Add()
                R("FEM_ID") = Feuilledite.FEM_ID
                R("IND_ID") = fraislic.lic.IND_ID
                R("IFM_INDEX") = fraislic.index_frais
                R("IFM_FRAIS_RE") = fraislic.Indkil
                R("IFM_INDEMNITES_RE") = fraislic.Indfrais

                R("DATE_MAJ") = DATE_MYSQL
                'Il faut décharger les RowState
                Adapt.Update(data)
                data.Dispose()
                Adapt.Dispose()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur sauvegarde frais : " & SqlCharge & vbCrLf & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the whole sheet: it connects, runs anomaly detection, inserts or updates the feuilles
    ''' row, calls the child helpers, and ends with the FEUILLE_EXT_FEX row that carries the XML.
    ''' The order matters. FEM_ID must be final before any child row is written, each Raz delete
    ''' must come before its inserts, and XML_JOUEURS_FEUILLE is complete only after the player and
    ''' official calls.
    ''' </summary>
    Public Sub SauveFeuilleMdb(FeuilleEdite As selrivan.feuille)

        'BASE ET RECORDSET GENERAUX POUR LES FEUILLES
        Dim adapt As New OleDbDataAdapter
        Dim SqlCharge As String
        Dim Data As New DataSet
        Dim R As DataRow
        Dim cmd As New OleDbCommand
        ' ConnecteBase runs before Try, so an exception from it is not handled by the Catch below,
        ' and DeconnecteBase is then not called.
        ConnecteBase("")
        Try
            ' Reset so that fragments from a previous save do not carry over.
            XML_JOUEURS_FEUILLE = ""

            ' The anomaly text is set on the sheet object before saving; an empty string means no
            ' anomaly was detected.
            Dim controle As New ControleFeuille(FeuilleEdite)
            controle.DetecteAnomalieGenerale()
            If controle.Anomalie_detectee Then
                FeuilleEdite.Text_Anomalie = controle.VersChaine
            Else
                FeuilleEdite.Text_Anomalie = ""
            End If

            SqlCharge = "SELECT * FROM feuilles AS fem  WHERE (FEM_ID =" & FeuilleEdite.FEM_ID & ")"

            adapt.SelectCommand = New OleDbCommand(SqlCharge, connex)
            Dim maj As New OleDbCommandBuilder(adapt)
            adapt.Fill(Data)
            ' When no row exists for this FEM_ID, a new row is added and the sheet gets a new id
            ' that is always below every existing FEM_ID and never positive. For example, a
            ' minimum of -5 gives -6, a minimum of 12 gives 11, which is then forced to -1, and an
            ' empty table (DBNull) gives -1.
            If Data.Tables(0).Rows.Count <= 0 Then
                R = Data.Tables(0).Rows.Add()
                cmd.Connection = connex
                cmd.CommandText = "select Min(FEM_ID) from feuilles"
                If Not IsDBNull(cmd.ExecuteScalar) Then
                    FeuilleEdite.FEM_ID = cmd.ExecuteScalar - 1
                Else
                    FeuilleEdite.FEM_ID = -1
                End If
                ' When the minimum is 1 or more, min - 1 is not negative, so -1 is used instead;
                ' -1 is then free because every existing id is at least 1.
                If FeuilleEdite.FEM_ID >= 0 Then FeuilleEdite.FEM_ID = -1
            Else
                ' For an existing sheet, the loaded row is modified in place, and Update sends it
                ' as a change rather than an insert.
                R = Data.Tables(0).Rows(0)
            End If

            With FeuilleEdite
                ' FEM_ID is written back from the sheet, so a new row gets the id chosen above,
                ' and every helper called later uses that same id.
                R("FEM_ID") = .FEM_ID
                R("CON_ID") = .conclusion.CON_ID
                R("FEM_INDIC_ARB_CLUB") = .arb_club
                R("FEM_INDIC_ARB_NEUTRE") = .arb_neutre
                R("FEM_COMM_RAPPORT") = .comm_rapport
                R("FEM_COMM_RESULTAT") = .Comm_Result
                R("FEM_STATUT") = .statut
                R("TYPE_PDF") = .Type_Pdf
                R("FEM_INDIC_RAPPORT") = .rapport_arb
                R("FEM_RECLAM_R") = .reclam_rec
                R("FEM_RECLAM_V") = .reclam_vis
                R("FEM_INDIC_RECLAMATION") = .reclamation
                R("SAL_ID") = .Salle.SAL_ID
                R("FEM_SCORE_FINAL_R") = .sc_Fi_rec
                R("FEM_SCORE_FINAL_V") = .sc_Fi_vis

                ' An empty period score array is replaced on the sheet object by {0}, so index 0
                ' below always exists and the half-time score is saved as 0.
                If .sc_per_rec.Count <= 0 Then .sc_per_rec = New Integer() {0}
                If .sc_per_vis.Count <= 0 Then .sc_per_vis = New Integer() {0}

                R("FEM_SCORE_MITEMPS_R") = .sc_per_rec(0)
                R("FEM_SCORE_MITEMPS_V") = .sc_per_vis(0)
                R("FEM_SCORE_PROLOG1_R") = .sc_Pr1_rec
                R("FEM_SCORE_PROLOG1_V") = .sc_Pr1_vis
                R("FEM_SCORE_PROLOG2_R") = .sc_Pr2_rec
                R("FEM_SCORE_PROLOG2_V") = .sc_Pr2_vis
                R("FEM_SCORE_PENALTY_R") = .sc_Tb_rec
                R("FEM_SCORE_PENALTY_V") = .sc_Tb_vis
                R("FEM_SCORE_HOMO_R") = .sc_Hom_rec
                R("FEM_SCORE_HOMO_V") = .sc_Hom_vis
                R("FEM_INDIC_FORFAIT_V") = .forfait_V
                R("FEM_INDIC_FORFAIT_R") = .forfait_R
                ' Injury and LNP rows are cleared here, after FEM_ID is final and before the first
                ' role below saves them. Every later SauveBlessure and SauveLNP in this save
                ' depends on this step.
                RazBlessures(FeuilleEdite)
                RazLNP(FeuilleEdite)


                ' Each role below follows the same pattern. An absent person gives DBNull in the
                ' four columns. A present one stores id, licence number and names, and also has
                ' their injury and LNP rows saved.
                If IsNothing(.arbitre1) Then
                    R("FEM_ARB1_ID") = DBNull.Value
                    R("ARB1_LIC") = DBNull.Value
                    R("ARB1_NOM") = DBNull.Value
                    R("ARB1_PRENOM") = DBNull.Value
                Else
                    R("FEM_ARB1_ID") = .arbitre1.LIC_ID
                    R("ARB1_LIC") = .arbitre1.NumLicence
                    R("ARB1_NOM") = .arbitre1.nom
                    R("ARB1_PRENOM") = .arbitre1.prenom
                    SauveBlessure(.arbitre1, FeuilleEdite)
                    SauveLNP(.arbitre1, FeuilleEdite)
                End If
                If IsNothing(.arbitre2) Then
                    R("FEM_ARB2_ID") = DBNull.Value
                    R("ARB2_LIC") = DBNull.Value
                    R("ARB2_NOM") = DBNull.Value
                    R("ARB2_PRENOM") = DBNull.Value
                Else
                    R("FEM_ARB2_ID") = .arbitre2.LIC_ID
                    R("ARB2_LIC") = .arbitre2.NumLicence
                    R("ARB2_NOM") = .arbitre2.nom
                    R("ARB2_PRENOM") = .arbitre2.prenom
                    SauveBlessure(.arbitre2, FeuilleEdite)
                    SauveLNP(.arbitre2, FeuilleEdite)
                End If

                R("FEM_INDIC_SIGN_ARB") = .sign_arb1.ACTIVE Or .sign_arb2.ACTIVE
                If IsNothing(.chronometreur) Then
                    R("FEM_CHRONO_ID") = DBNull.Value
                    R("CHRONO_LIC") = DBNull.Value
                    R("CHRONO_NOM") = DBNull.Value
                    R("CHRONO_PRENOM") = DBNull.Value
                Else
                    R("FEM_CHRONO_ID") = .chronometreur.LIC_ID
                    R("CHRONO_LIC") = .chronometreur.NumLicence
                    R("CHRONO_NOM") = .chronometreur.nom
                    R("CHRONO_PRENOM") = .chronometreur.prenom
                    SauveBlessure(.chronometreur, FeuilleEdite)
                    SauveLNP(.chronometreur, FeuilleEdite)
                End If
                If IsNothing(.police) Then
                    R("FEM_POLICE_ID") = DBNull.Value
                    R("POLICE_LIC") = DBNull.Value
                    R("POLICE_NOM") = DBNull.Value
                    R("POLICE_PRENOM") = DBNull.Value
                Else
                    R("FEM_POLICE_ID") = .police.LIC_ID
                    R("POLICE_LIC") = .police.NumLicence
                    R("POLICE_NOM") = .police.nom
                    R("POLICE_PRENOM") = .police.prenom
                    SauveBlessure(.police, FeuilleEdite)
                    SauveLNP(.police, FeuilleEdite)
                End If
                If IsNothing(.delegue) Then
                    R("FEM_DELEGUE_ID") = DBNull.Value
                    R("DELEGUE_LIC") = DBNull.Value
                    R("DELEGUE_NOM") = DBNull.Value
                    R("DELEGUE_PRENOM") = DBNull.Value

                Else
                    R("FEM_DELEGUE_ID") = .delegue.LIC_ID
                    R("DELEGUE_LIC") = .delegue.NumLicence
                    R("DELEGUE_NOM") = .delegue.nom
                    R("DELEGUE_PRENOM") = .delegue.prenom
                    SauveBlessure(.delegue, FeuilleEdite)
                    SauveLNP(.delegue, FeuilleEdite)
                End If

                If IsNothing(.secretaire) Then
                    R("FEM_SECRETAIRE_ID") = DBNull.Value
                    R("SECRETAIRE_LIC") = DBNull.Value
                    R("SECRETAIRE_NOM") = DBNull.Value
                    R("SECRETAIRE_PRENOM") = DBNull.Value

                Else
                    R("FEM_SECRETAIRE_ID") = .secretaire.LIC_ID
                    R("SECRETAIRE_LIC") = .secretaire.NumLicence
                    R("SECRETAIRE_NOM") = .secretaire.nom
                    R("SECRETAIRE_PRENOM") = .secretaire.prenom
                    SauveBlessure(.secretaire, FeuilleEdite)
                    SauveLNP(.secretaire, FeuilleEdite)
                End If
                If IsNothing(.suiveur) Then
                    R("FEM_SUIVEUR_ID") = DBNull.Value
                    R("SUIVEUR_LIC") = DBNull.Value
                    R("SUIVEUR_NOM") = DBNull.Value
                    R("SUIVEUR_PRENOM") = DBNull.Value
                Else
                    R("FEM_SUIVEUR_ID") = .suiveur.LIC_ID
                    R("SUIVEUR_LIC") = .suiveur.NumLicence
                    R("SUIVEUR_NOM") = .suiveur.nom
                    R("SUIVEUR_PRENOM") = .suiveur.prenom
                    SauveBlessure(.suiveur, FeuilleEdite)
                    SauveLNP(.suiveur, FeuilleEdite)
                End If

                If IsNothing(.tuteur) Then
                    R("FEM_TUTEUR_ID") = DBNull.Value
                    R("TUTEUR_LIC") = DBNull.Value
                    R("TUTEUR_NOM") = DBNull.Value
                    R("TUTEUR_PRENOM") = DBNull.Value
                Else
                    R("FEM_TUTEUR_ID") = .tuteur.LIC_ID
                    R("TUTEUR_LIC") = .tuteur.NumLicence
                    R("TUTEUR_NOM") = .tuteur.nom
                    R("TUTEUR_PRENOM") = .tuteur.prenom
                    SauveBlessure(.tuteur, FeuilleEdite)
                    SauveLNP(.tuteur, FeuilleEdite)
                End If

                If IsNothing(.accompagnateur) Then
                    R("FEM_ACCOMPAGNATEUR_ID") = DBNull.Value
                    R("ACCOMPAGNATEUR_LIC") = DBNull.Value
                    R("ACCOMPAGNATEUR_NOM") = DBNull.Value
                    R("ACCOMPAGNATEUR_PRENOM") = DBNull.Value
                Else
                    R("FEM_ACCOMPAGNATEUR_ID") = .accompagnateur.LIC_ID
                    R("ACCOMPAGNATEUR_LIC") = .accompagnateur.NumLicence
                    R("ACCOMPAGNATEUR_NOM") = .accompagnateur.nom
                    R("ACCOMPAGNATEUR_PRENOM") = .accompagnateur.prenom
                    SauveBlessure(.accompagnateur, FeuilleEdite)
                    SauveLNP(.accompagnateur, FeuilleEdite)
                End If

                If IsNothing(.accompagnateur_ea) Then
                    R("FEM_ACCOMPAGNATEUR_EA_ID") = DBNull.Value
                    R("ACCOMPAGNATEUR_EA_LIC") = DBNull.Value
                    R("ACCOMPAGNATEUR_EA_NOM") = DBNull.Value
                    R("ACCOMPAGNATEUR_EA_PRENOM") = DBNull.Value
                Else
                    R("FEM_ACCOMPAGNATEUR_EA_ID") = .accompagnateur_ea.LIC_ID
                    R("ACCOMPAGNATEUR_EA_LIC") = .accompagnateur_ea.NumLicence
                    R("ACCOMPAGNATEUR_EA_NOM") = .accompagnateur_ea.nom
                    R("ACCOMPAGNATEUR_EA_PRENOM") = .accompagnateur_ea.prenom
                    SauveBlessure(.accompagnateur_ea, FeuilleEdite)
                    SauveLNP(.accompagnateur_ea, FeuilleEdite)
                End If

                If IsNothing(.delegue_off) Then
                    R("FEM_DELEGUEOFF_ID") = DBNull.Value
                    R("DELEGUEOFF_LIC") = DBNull.Value
                    R("DELEGUEOFF_NOM") = DBNull.Value
                    R("DELEGUEOFF_PRENOM") = DBNull.Value
                Else
                    R("FEM_DELEGUEOFF_ID") = .delegue_off.LIC_ID
                    R("DELEGUEOFF_LIC") = .delegue_off.NumLicence
                    R("DELEGUEOFF_NOM") = .delegue_off.nom
                    R("DELEGUEOFF_PRENOM") = .delegue_off.prenom
                    SauveBlessure(.delegue_off, FeuilleEdite)
                    SauveLNP(.delegue_off, FeuilleEdite)
                End If

                R("FEM_INDIC_SIGN_CAP_R") = .sign_rec.ACTIVE
                R("FEM_INDIC_SIGN_CAP_V") = .sign_vis.ACTIVE
                R("FEM_INDIC_SIGN_ARB") = .sign_arb1.ACTIVE
                R("FEM_INDIC_SIGN_ARB2") = .sign_arb2.ACTIVE
                R("FEM_STATUT") = .statut
                R("FEM_INDIC_SORT") = .tirage_sort

                R("FEM_DATE_RENC") = .dateRenc
                R("FEM_HEURE_RENC") = .HeureRenc
                R("DATE_MAJ") = DATE_MYSQL

                ' The main row is sent before any child table is written. If this Update throws,
                ' the Catch below skips every later helper.
                adapt.Update(Data)
                Data.Dispose()
                adapt.Dispose()
                maj.Dispose()
            End With

            ' Players are saved per team: EqRec with "R", then EqVis with "V". This fixes the
            ' order of their fragments in XML_JOUEURS_FEUILLE.
            SauveJoueursFeuille(FeuilleEdite.conclusion.EqRec, FeuilleEdite.joueurs_rec, FeuilleEdite, "R")
            SauveJoueursFeuille(FeuilleEdite.conclusion.EqVis, FeuilleEdite.joueurs_vis, FeuilleEdite, "V")

            ' Officials and medical staff both read officiels_rec and officiels_vis. Slots below
            ' NB_off are officials, and the next two are medical staff.
            SauveOfficielsFeuille(FeuilleEdite.conclusion.EqRec, FeuilleEdite.officiels_rec, FeuilleEdite, "R")
            SauveOfficielsFeuille(FeuilleEdite.conclusion.EqVis, FeuilleEdite.officiels_vis, FeuilleEdite, "V")
            SauveMedecinsFeuille(FeuilleEdite.conclusion.EqRec, FeuilleEdite.officiels_rec, FeuilleEdite)
            SauveMedecinsFeuille(FeuilleEdite.conclusion.EqVis, FeuilleEdite.officiels_vis, FeuilleEdite)
            ' Signatures are deleted by CON_ID and then rewritten; each call skips a signature
            ' that has no licensee.
            RazSignature(FeuilleEdite)
            SauveSignature(FeuilleEdite.sign_arb1, FeuilleEdite, "ARB1")
            SauveSignature(FeuilleEdite.sign_arb2, FeuilleEdite, "ARB2")
            SauveSignature(FeuilleEdite.sign_chronometreur, FeuilleEdite, "CHRONO")
            SauveSignature(FeuilleEdite.sign_secretaire, FeuilleEdite, "SECRETAIRE")
            SauveSignature(FeuilleEdite.sign_delegue, FeuilleEdite, "DELEGUE")
            SauveSignature(FeuilleEdite.sign_respsalle, FeuilleEdite, "RSALLE")
            SauveSignature(FeuilleEdite.sign_suiv, FeuilleEdite, "SUIVEUR")
            SauveSignature(FeuilleEdite.sign_rec, FeuilleEdite, "REC")
            SauveSignature(FeuilleEdite.sign_vis, FeuilleEdite, "VIS")
            SauveSignature(FeuilleEdite.sign_tut, FeuilleEdite, "TUTEUR")
            SauveSignature(FeuilleEdite.sign_accompagnateur, FeuilleEdite, "ACCOMPAGN")
            SauveSignature(FeuilleEdite.sign_accompagnateur_ea, FeuilleEdite, "ACEA")
            SauveSignature(FeuilleEdite.sign_delegue_off, FeuilleEdite, "DOFF")

            ' Expense rows are rebuilt the same way; only entries with a licensee and a positive
            ' Indfrais are inserted.
            RazFrais(FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_secretaire, FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_chronometreur, FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_delegue, FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_tuteur, FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_suiv, FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_arb1, FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_arb2, FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_accompagnateur, FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_accompagnateur_ea, FeuilleEdite)
            SauveFrais(FeuilleEdite.frais_delegue_off, FeuilleEdite)

            'BASE ET RECORDSET POUR LE XML
            SqlCharge = "SELECT * FROM FEUILLE_EXT_FEX AS fex  WHERE (CON_ID =" & FeuilleEdite.conclusion.CON_ID & ")"
            ' The extension row is keyed by CON_ID and is updated if present, inserted otherwise.
            ' It is written last because it stores XML_JOUEURS_FEUILLE, which is complete only
            ' after the player and official saves.
            Dim adapt_Ex As New OleDbDataAdapter
            Dim data_ex As New DataSet
            Dim cmd_ex As New OleDbCommand
            adapt_Ex.SelectCommand = New OleDbCommand(SqlCharge, connex)
            Dim maj_ex As New OleDbCommandBuilder(adapt_Ex)
            adapt_Ex.Fill(data_ex)
            If data_ex.Tables(0).Rows.Count <= 0 Then
                R = data_ex.Tables(0).Rows.Add()
            Else
                R = data_ex.Tables(0).Rows(0)
            End If
            With FeuilleEdite
                R("FEM_ID") = FeuilleEdite.FEM_ID
                R("CON_ID") = .conclusion.CON_ID
                ' The player not in the draw gets no injury or LNP rows here, unlike the speaker
                ' below. SauveJoueursFeuille has already excluded that id from the team rows.
                If IsNothing(.joueur_non_tire_sort) Then
                    R("JNTS_ID") = DBNull.Value
                    R("JNTS_LIC") = DBNull.Value
                    R("JNTS_NOM") = DBNull.Value
                    R("JNTS_PRENOM") = DBNull.Value
                Else
                    R("JNTS_ID") = .joueur_non_tire_sort.LIC_ID
                    R("JNTS_LIC") = .joueur_non_tire_sort.NumLicence
                    R("JNTS_NOM") = .joueur_non_tire_sort.nom
                    R("JNTS_PRENOM") = .joueur_non_tire_sort.prenom
                End If
                If IsNothing(.speaker) Then
                    R("FEM_SPEAKER_ID") = DBNull.Value
                    R("SPEAKER_LIC") = DBNull.Value
                    R("SPEAKER_NOM") = DBNull.Value
                    R("SPEAKER_PRENOM") = DBNull.Value
                Else
                    R("FEM_SPEAKER_ID") = .speaker.LIC_ID
                    R("SPEAKER_LIC") = .speaker.NumLicence
                    R("SPEAKER_NOM") = .speaker.nom
                    R("SPEAKER_PRENOM") = .speaker.prenom
                    ' The speaker's injury and LNP rows rely on RazBlessures and RazLNP having run
                    ' earlier in this save. SauveLNP's duplicate check avoids a second LNP row if
                    ' the same person also held another role.
                    SauveBlessure(.speaker, FeuilleEdite)
                    SauveLNP(.speaker, FeuilleEdite)
                End If

                R("DATE_MAJ") = DATE_MYSQL
                ' The two sheet XML strings are copied from the sheet object, while the player XML
                ' comes from the module field.
                R("XML_DETAIL_FEUILLE") = .XML_DETAIL_FEUILLE
                R("XML_PARAM_FEUILLE") = .XML_PARAM_FEUILLE
                R("XML_JOUEURS_FEUILLE") = XML_JOUEURS_FEUILLE

            End With
            adapt_Ex.Update(data_ex)
            data_ex.Dispose()
            adapt_Ex.Dispose()
            maj_ex.Dispose()

            'FIN BASE ET RECORDSET POUR LE XML
            DeconnecteBase()

        Catch ex As Exception
            ' Only exceptions raised directly in this method reach this Catch; helper failures are
            ' handled inside each helper. The connection is closed on both the success and the
            ' error path.
            DeconnecteBase()
            traiterreur(False, "Erreur sauvegarde Feuille " & ex.Message, True)
        End Try
    End Sub

End Module
