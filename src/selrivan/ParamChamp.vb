' Holds a championship's match rules (periods, durations, exclusion time, timeout counts), with
' defaults that stay in place when nothing is found. lit builds them in layers. It first reads the
' local parametres.mdb row for the group, or else a row for the competition. Non-null values from
' the Selrivan championnats table then override the fields that table has. memorise writes the
' current values back to parametres.mdb and inserts a row when the group has none. Both methods
' switch the shared connection between databases and report failures through traiterreur instead
' of throwing.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports OleDb
Namespace selrivan
Public Class ParamChamp
	Public NB_periodes As Integer = 2
	Public Duree_periode As Integer = 30
	Public ChronoUp As Boolean = True
	Public Duree_exclusion As Integer = 120

	Public Nb_TTO As Integer = 3
	Public Duree_TTO As Integer = 60

    Public Nb_TTO1 As Integer = 2
    Public Nb_TTO2 As Integer = 2
    Public Nb_TTO3 As Integer = 1
    Public Nb_TTO4 As Integer = 1
    Public Nb_TTO5 As Integer = 1
    Public Nb_TTO6 As Integer = 1

    Public Sub lit(ByRef championnat As Champ)
		'*****************************************************************************************************************
		Dim rowp As DataRow
		Dim req As String
		Dim adapt As OleDbDataAdapter = New OleDbDataAdapter
		Dim donnee As DataSet = New DataSet
		Try

			' Closes any open connection first, because the next query targets a different
			' database file on the shared connex.
			DeconnecteBase()


			'les paramètres contenus dans la base temporaire de chargement de confrontation
			'prennent la valeur des paramètres enregistrés en local

			req = "SELECT * FROM paramchamp as par " &
				  "WHERE (par.GRP_ID =" & championnat.GRP_ID & ")"

            ConnecteBase(CONST_REPDATA & "parametres.mdb")

			adapt.SelectCommand = New OleDbCommand(req, connex)
			adapt.Fill(donnee)

			'déconnexion bases
			DeconnecteBase()

			' This fallback Fill appends into the same empty table, and the DESC order makes row 0
			' the competition's row with the highest GRP_ID.
			If donnee.Tables(0).Rows.Count <= 0 Then
				'recherche Paramètres enregistré pour autre niveau de champ...
				req = "SELECT * FROM paramchamp as par " &
					  "WHERE (par.COM_ID =" & championnat.COM_ID & ") order by GRP_ID DESC"

                ConnecteBase(CONST_REPDATA & "parametres.mdb")

                adapt.SelectCommand = New OleDbCommand(req, connex)
				adapt.Fill(donnee)
				'déconnexion bases
				DeconnecteBase()
			End If


			If donnee.Tables(0).Rows.Count > 0 Then
				With donnee.Tables(0)
					rowp = .Rows.Item(0)
					' These are late-bound conversions under Option Strict Off. A DBNull here
					' throws into the Catch and leaves the fields already assigned in place.
					NB_periodes = rowp.Item("NB_PERIODES")
					Duree_periode = rowp.Item("DUREE_PERIODE")
					ChronoUp = rowp.Item("CHRONO_UP")
					Duree_exclusion = rowp.Item("DUREE_EXCLUSION")
					Nb_TTO = rowp.Item("NB_TTO")
					Duree_TTO = rowp.Item("DUREE_TTO")
					Nb_TTO1 = rowp.Item("NB_TTO1")
					Nb_TTO2 = rowp.Item("NB_TTO2")
					Nb_TTO3 = rowp.Item("NB_TTO3")
                    Nb_TTO4 = rowp.Item("NB_TTO4")
                    Nb_TTO5 = rowp.Item("NB_TTO5")
                    Nb_TTO6 = rowp.Item("NB_TTO6")
                    rowp = Nothing
				End With
			End If

			'déconnexion bases
			DeconnecteBase()

			'lecture du paramétrage Selrivan

			req = "SELECT * FROM championnats as par " &
				  "WHERE (GRP_ID =" & championnat.GRP_ID & ")"

            ' These Selrivan values take precedence over the local ones. ChronoUp and Nb_TTO1 to
            ' Nb_TTO6 have no column here, so they keep the local or default value.
            ConnecteBase("")

			adapt.SelectCommand = New OleDbCommand(req, connex)

			' A new DataSet keeps the championship row apart from the paramchamp rows filled
			' above.
			donnee = New DataSet
			adapt.Fill(donnee)

			If donnee.Tables(0).Rows.Count > 0 Then
				With donnee.Tables(0)
					rowp = .Rows.Item(0)
					'13/01/2021 - ajout ajout controleNotNull pour prise en compte si PHA_NB_PERIODE=0
					'26/01/2021 - suppression ajout ControlenotNull si pas rempli dans gestionnaire non obligatoire
					'UpgradeWarning: Couldn't resolve default property of object rowp().
					If Not IsDBNull(rowp.Item("PHA_NB_PERIODE")) Then NB_periodes = rowp.Item("PHA_NB_PERIODE")
					If Not IsDBNull(rowp.Item("PHA_DUREE_PERIODE")) Then Duree_periode = rowp.Item("PHA_DUREE_PERIODE")
					If Not IsDBNull(rowp.Item("PHA_DUREE_EXCLU")) Then Duree_exclusion = rowp.Item("PHA_DUREE_EXCLU")
					If Not IsDBNull(rowp.Item("PHA_NB_TPS_MORT")) Then Nb_TTO = rowp.Item("PHA_NB_TPS_MORT")
					If Not IsDBNull(rowp.Item("PHA_DUREE_TPS_MORT")) Then Duree_TTO = rowp.Item("PHA_DUREE_TPS_MORT")
					rowp = Nothing
				End With
			End If

		Catch ex As Exception
			' The connection is closed before reporting, and the fields keep whatever was assigned
			' before the failure.
			DeconnecteBase()
			traiterreur(False, "Problème lecture Paramètres Championnat : -> " & ex.Message & vbCrLf & ex.StackTrace, True)
		End Try
    End Sub
	Public Sub memorise(ByRef championnat As Champ)
		'*****************************************************************************************************************
		Dim rowp As DataRow
		Dim req As String
		Dim adapt As OleDbDataAdapter = New OleDbDataAdapter
		Dim donnee As DataSet = New DataSet

		Try
			DeconnecteBase()

            req = "SELECT * FROM paramchamp as par where (par.GRP_ID =" & championnat.GRP_ID & ")"
            ConnecteBase(CONST_REPDATA & "parametres.mdb")

            adapt.SelectCommand = New OleDbCommand(req, connex)
			' The command builder derives INSERT and UPDATE commands from the SELECT so
			' adapt.Update can write the row. It needs a primary key or unique column to build the
			' UPDATE.
			Dim autoEv1 As New OleDbCommandBuilder(adapt)

			adapt.Fill(donnee)
			If donnee.Tables(0).Rows.Count <= 0 Then
				' A group with no saved parameters gets a new row, which Update sends as an
				' INSERT.
				rowp = donnee.Tables(0).NewRow
				donnee.Tables(0).Rows.Add(rowp)
			Else
				rowp = donnee.Tables(0).Rows.Item(0)
			End If

			With rowp
				.Item("NB_PERIODES") = NB_periodes
				.Item("DUREE_PERIODE") = Duree_periode
				.Item("CHRONO_UP") = ChronoUp
				.Item("DUREE_EXCLUSION") = Duree_exclusion

				.Item("NB_TTO") = Nb_TTO
				.Item("DUREE_TTO") = Duree_TTO

                .Item("NB_TTO1") = Nb_TTO1
                .Item("NB_TTO2") = Nb_TTO2
                .Item("NB_TTO3") = Nb_TTO3
                .Item("NB_TTO4") = Nb_TTO4
                .Item("NB_TTO5") = Nb_TTO5
                .Item("NB_TTO6") = Nb_TTO6

                ' The keys are written on every save so the row can be found by lit's lookups on
                ' GRP_ID and COM_ID.
                .Item("GRP_ID") = championnat.GRP_ID
                .Item("PHA_ID") = championnat.PHA_ID
				.Item("COM_ID") = championnat.COM_ID

				' Sends the one added or modified row back to parametres.mdb.
				adapt.Update(donnee)

				donnee.Dispose()
				adapt.Dispose()
			End With

			DeconnecteBase()

        Catch ex As Exception
			DeconnecteBase()
			traiterreur(False, "Problème memorise Paramètres Championnat : -> " & ex.Message & vbCrLf & ex.StackTrace, True)
		End Try
    End Sub
End Class
End Namespace
