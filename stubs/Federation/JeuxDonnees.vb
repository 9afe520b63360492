' Stand-in for the handball federation's servers: the data sets that Telech_F4.php and the cache
' (Cache_fdme) serve to the match-sheet program, each computed from the federation's data for the
' structure, committee and season asked, with their columns as the program's CSV import (schema.ini)
' reads them.
Imports System.Globalization
Imports System.Text

''' <summary>
''' Describes each data set as a JeuDeDonnees made of a function number, a file name, a scope, a
''' column list parsed from "Name Type" pairs, and a Calcul function. Calcul turns a Contexte (the
''' loaded Federation plus the structure and committee asked for) into rows keyed by column name.
''' Jeux.Definir builds the list once, lazily through Tous, and Par finds a set by its number. Csv
''' then runs Calcul and writes the columns in their declared order; it leaves absent or Nothing
''' values empty and quotes Text and Memo values that hold ';', quotes or line breaks. Schema writes
''' the matching schema.ini sections from the same Colonnes lists, so each CSV and its section share
''' one column order. Most sets start from PoolsDe or LicencesDe for the structure asked, and the
''' sheet sets cover only matches that have both scores; their figures are worked out from licence
''' ids, conclusion ids and the score.
''' </summary>
Public Enum Portee
    ''' <summary>The same for everyone; cached as Y&lt;fct&gt;_&lt;season&gt;.</summary>
    Nationale
    ''' <summary>Per committee; cached as Y&lt;fct&gt;_&lt;committee&gt;_&lt;season&gt;.</summary>
    Comite
    ''' <summary>Per structure; only through Telech_F4.php.</summary>
    Club
End Enum

''' <summary>What a request asks for: the structure (_STR_ID) and its committee (_STR_COMITE_ID).</summary>
Public Class Contexte
    Public F As Federation
    Public StrId As Integer
    Public ComiteId As Integer
End Class

Public Class Colonne
    Public Nom As String
    Public Type As String
End Class

Public Class JeuDeDonnees
    Public NumFct As Integer
    ''' <summary>The name the program saves the CSV under (&lt;Nom&gt;.csv in its data folder).</summary>
    Public Nom As String
    Public Portee As Portee
    Public Colonnes As List(Of Colonne)
    Public Calcul As Func(Of Contexte, IEnumerable(Of Dictionary(Of String, Object)))

    ''' <summary>The CSV text: header line, then one line per row, ';'-separated, UTF-8 without BOM.</summary>
    Public Function Csv(ctx As Contexte) As String
        Dim sb As New StringBuilder
        sb.Append(String.Join(";", Colonnes.Select(Function(c) c.Nom))).Append(vbCrLf)
        For Each r In Calcul(ctx)
            Dim champs As New List(Of String)
            For Each c In Colonnes
                Dim v As Object = Nothing
                r.TryGetValue(c.Nom, v)
                champs.Add(Valeur(v, c.Type))
            Next
            sb.Append(String.Join(";", champs)).Append(vbCrLf)
        Next
        Return sb.ToString()
    End Function

    Private Shared Function Valeur(v As Object, type As String) As String
        If v Is Nothing Then Return ""
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        If TypeOf v Is Double Then Return CDbl(v).ToString("0.##", CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        Dim s = Convert.ToString(v, CultureInfo.InvariantCulture)
        If s = "" Then Return ""
        If type = "Text" OrElse type = "Memo" Then
            If s.IndexOfAny({";"c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then Return """" & s.Replace("""", """""") & """"
        End If
        Return s
    End Function

    ''' <summary>This set's section of schema.ini.</summary>
    Public Function SectionSchema() As String
        Return Schema.Section(Nom & ".csv", Colonnes)
    End Function
End Class

Public Module Schema
    Public Function ParseColonnes(def As String) As List(Of Colonne)
        Return def.Split(","c).Select(Function(p)
                                          Dim t = p.Trim().Split(" "c)
                                          Return New Colonne With {.Nom = t(0), .Type = t(1)}
                                      End Function).ToList()
    End Function

    Public Function Section(fichier As String, cols As List(Of Colonne)) As String
        Dim sb As New StringBuilder
        sb.Append("[").Append(fichier).Append("]").Append(vbCrLf)
        sb.Append("ColNameHeader=True").Append(vbCrLf)
        sb.Append("Format=Delimited(;)").Append(vbCrLf)
        sb.Append("CharacterSet=ANSI").Append(vbCrLf)
        sb.Append("TextDelimiter=""").Append(vbCrLf)
        sb.Append("DateTimeFormat=yyyy-mm-dd hh:nn:ss").Append(vbCrLf)
        sb.Append("DecimalSymbol=.").Append(vbCrLf)
        sb.Append("MaxScanRows=0").Append(vbCrLf)
        For i = 0 To cols.Count - 1
            sb.Append("Col").Append(i + 1).Append("=").Append(cols(i).Nom).Append(" ").Append(cols(i).Type)
            If cols(i).Type = "Text" Then sb.Append(" Width 255")
            sb.Append(vbCrLf)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>The whole schema.ini the program needs: one section per data set, then ConfigPub.csv.</summary>
    Public Function SchemaIni() As String
        Dim sb As New StringBuilder
        For Each j In Jeux.Tous
            sb.Append(j.SectionSchema()).Append(vbCrLf)
        Next
        sb.Append(Section("ConfigPub.csv", ParseColonnes(Jeux.COLS_PUB)))
        Return sb.ToString()
    End Function
End Module

Public Module Jeux
    Public Const COLS_LIC As String = "LIC_ID Long,IND_ID Long,DS_ID Short,STR_ID Long,NUM_LICENCE Text,NOM Text,PRENOM Text,NOM_EPOUSE Text," &
        "DATE_NAISSANCE DateTime,CA_ID Long,DATE_QUALIFICATION DateTime,QUALITE Text,DATE_FIN_VALIDITE DateTime,IND_SEXE Short,ETAT Text," &
        "MUTATION Text,NATURE_NAT Text,DATE_HONORABILITE DateTime,DATE_MAJ DateTime"
    Public Const COLS_BRULAGE As String = "LIC_ID Long,NJ_ID Short,BJO_NB_MATCHS Short,BJO_INDIC_MANUEL Short,BJO_INDIC_AUTO Short," &
        "BJO_DATE_MANUEL DateTime,BJO_DATE_AUTO DateTime,DATE_MAJ DateTime"
    Public Const COLS_PUB As String = "FiltreID Long,FiltreChamp Text,FiltreClub Text,NomFichPub Text,LinkPub Text,DateDebut DateTime,DateFin DateTime"

    Private ReadOnly PERSONNES_FEUILLE As String() = {"ARB1", "ARB2", "POLICE", "DELEGUE", "SECRETAIRE", "TUTEUR", "CHRONO", "SUIVEUR",
                                                      "ACCOMPAGNATEUR", "ACCOMPAGNATEUR_EA", "DELEGUEOFF"}

    Private _tous As List(Of JeuDeDonnees)

    Public ReadOnly Property Tous As List(Of JeuDeDonnees)
        Get
            If _tous Is Nothing Then _tous = Definir()
            Return _tous
        End Get
    End Property

    Public Function Par(numFct As Integer) As JeuDeDonnees
        Return Tous.FirstOrDefault(Function(j) j.NumFct = numFct)
    End Function

    Private Function Jeu(num As Integer, nom As String, portee As Portee, cols As String,
                         calcul As Func(Of Contexte, IEnumerable(Of Dictionary(Of String, Object)))) As JeuDeDonnees
        Return New JeuDeDonnees With {.NumFct = num, .Nom = nom, .Portee = portee, .Colonnes = ParseColonnes(cols), .Calcul = calcul}
    End Function

    Private Function ColsFeuilles() As String
        Dim sb As New StringBuilder("FEM_ID Long,CON_ID Long,FEM_STATUT Text,TYPE_PDF Short,FEM_INDIC_SIGN_CAP_R Short,FEM_INDIC_SIGN_CAP_V Short," &
            "FEM_INDIC_SIGN_ARB Short,FEM_INDIC_SIGN_ARB2 Short,FEM_INDIC_ARB_NEUTRE Short,FEM_INDIC_ARB_CLUB Short,FEM_INDIC_SORT Short," &
            "FEM_INDIC_RAPPORT Short,FEM_COMM_RAPPORT Memo,FEM_INDIC_RECLAMATION Short,FEM_RECLAM_R Memo,FEM_RECLAM_V Memo,")
        For Each s In {"MITEMPS", "FINAL", "PROLOG1", "PROLOG2", "PENALTY", "HOMO"}
            sb.Append("FEM_SCORE_").Append(s).Append("_R Short,FEM_SCORE_").Append(s).Append("_V Short,")
        Next
        sb.Append("FEM_DATE_SCORE_HOMO DateTime,FEM_COMM_RESULTAT Memo,FEM_INDIC_PENALITE_R Short,FEM_INDIC_PENALITE_V Short," &
                  "FEM_INDIC_FORFAIT_R Short,FEM_INDIC_FORFAIT_V Short,FEM_DATE_RENC DateTime,FEM_HEURE_RENC DateTime,SAL_ID Long,FEM_MENTIONS Text,")
        For Each p In PERSONNES_FEUILLE
            sb.Append("FEM_").Append(p).Append("_ID Long,").Append(p).Append("_LIC Text,").Append(p).Append("_NOM Text,").Append(p).Append("_PRENOM Text,")
        Next
        sb.Append("DATE_MAJ DateTime")
        Return sb.ToString()
    End Function

    Private Function Definir() As List(Of JeuDeDonnees)
        Dim l As New List(Of JeuDeDonnees) From {
            Jeu(11, "structures", Portee.Nationale, "STR_ID Long,STR_NUM Text,STR_NOM Text,TYS_ID Short,SST_STATUT Short,STR_COMITE Long,STR_LIGUE Long", AddressOf Structures),
            Jeu(12, "combinaisons_lic", Portee.Nationale, "LICCOMB_ID Long,LICCOMB_LIB Text", AddressOf Combinaisons),
            Jeu(1, "licences", Portee.Comite, COLS_LIC, Function(c) LicencesEnsemble(c, 1)),
            Jeu(3, "licences2", Portee.Club, COLS_LIC, Function(c) LicencesEnsemble(c, 2)),
            Jeu(7, "licences3", Portee.Club, COLS_LIC, Function(c) LicencesEnsemble(c, 3)),
            Jeu(18, "arbitres", Portee.Nationale, COLS_LIC & ",ARB_ID Long,NJ_ID Short,ARB_STATUT Short,ARB_GRADE Short,ARB_GROUPE Short,ARB_APPELLATION Short", AddressOf Arbitres),
            Jeu(4, "championnats", Portee.Club, "GRP_ID Long,GRP_NOM Text,COM_ID Long,COM_NOM Text,COM_TYPE Short,COM_SEXE Short,COM_AGE_MIN Short," &
                "COM_AGE_MAX Short,COM_INDIC_BRULAGE Short,COM_NB_BRULAGE Short,PHA_ID Long,PHA_NOM Text,PHA_CLA_ID Long,PHA_NB_BRULAGE Short," &
                "PHA_SCORE_FORFAIT_V Short,PHA_SCORE_FORFAIT_P Short,PHA_NB_OFFICIELS Short,PHA_NB_JOUEURS Short,PHA_INDIC_POLICE_TERRAIN Short," &
                "PHA_NB_PERIODE Short,PHA_DUREE_PERIODE Short,PHA_DUREE_EXCLU Short,PHA_NB_TPS_MORT Short,PHA_DUREE_TPS_MORT Short,NJ_ID Short," &
                "CODE_SELRIVAN Text,strorg Long,AMICAL Short,FRAIS_ARB Short,OFF_CARTE Short,SEC_VIS Short,NOMFICHLOGO Text,COMP_TYPE_ID Long,DS_ID Short", AddressOf Championnats),
            Jeu(5, "equipes_champ", Portee.Club, "GEQ_ID Long,TYP_EQ Short,GEQ_NOM Text,GEQ_NUM Short,GRP_ID Long,STR_ID Long,CP_ID Long," &
                "GEQ_INDIC_FORFAIT Short,GEQ_DATE_FORFAIT DateTime,GEQ_IS_EXEMPT Short", AddressOf EquipesChamp),
            Jeu(6, "conclusions", Portee.Club, "CON_ID Long,GRP_ID Long,REN_ID Long,JSP_ID Long,JSP_NUM_JOUR Short,JSP_DATE_DEB DateTime,JSP_DATE_FIN DateTime," &
                "JSP_INDIC_VENDREDI Short,JSP_INDIC_SAMEDI Short,JSP_INDIC_DIMANCHE Short,CON_CODE_RENC Text,CON_DATE_RENC DateTime,CON_HEURE_RENC DateTime," &
                "GEQ_ID_1 Long,GEQ_ID_2 Long,GEQ_ID_H Long,SAL_ID Long,FEM_ID Long,CON_STATUT Short,CON_ARB1_ID Long,CON_ARB2_ID Long,CON_DELEGUE_ID Long," &
                "CON_SECRETAIRE_ID Long,CON_CHRONO_ID Long,CON_SUIVEUR_ID Long,CON_TUTEUR_ID Long,ALLER Short,GRE_INDIC_INV_A Short,GRE_INDIC_INV_R Short", AddressOf Conclusions),
            Jeu(20, "clubs_conventions", Portee.Club, "CP_ID Long,STR_MASTER Long,STR_CONV Long,CP_NIV_JEU Short,CP_SEXE Short,CP_DEBUT DateTime,CP_FIN DateTime,DS_ID Short", AddressOf ClubsConventions),
            Jeu(19, "brulages", Portee.Club, COLS_BRULAGE, AddressOf Brulages),
            Jeu(10, "joueurs_conv_brulages", Portee.Club, COLS_BRULAGE & ",IND_ID Long,CP_ID Long,JOU_OFF Text,DATE_VALID DateTime", AddressOf BrulagesConventions),
            Jeu(31, "feuilles", Portee.Club, ColsFeuilles(), AddressOf Feuilles),
            Jeu(29, "joueursfeuilles", Portee.Club, "FEM_ID Long,LIC_ID Long,GEQ_NUM Long,EJO_NUM_JOUEUR Short,EJO_INDIC_CAPITAINE Short," &
                "EJO_NB_BUTS Short,EJO_NB_TIRS Short,EJO_NB_ARRETS Short,EJO_NB_7M Short,EJO_NB_DBL Short,EJO_NB_BUTS2 Short,EJO_NB_TIRS2 Short," &
                "EJO_NB_ARRETS2 Short,EJO_NB_7M2 Short,EJO_NB_DBL2 Short,EJO_NB_BUTS3 Short,EJO_NB_TIRS3 Short,EJO_NB_ARRETS3 Short,EJO_NB_7M3 Short," &
                "EJO_NB_DBL3 Short,EJO_NB_AVERTISSEMENT Short,EJO_NB_2MN Short,EJO_INDIC_DISQUALIFICATION Short,EJO_INDIC_RAPPORT Short,TPS_JEU Long," &
                "LIC_NUM_LICENCE Text,IND_NOM Text,IND_PRENOM Text,LNP Short,DATE_MAJ DateTime", AddressOf JoueursFeuilles),
            Jeu(30, "officielsfeuilles", Portee.Club, "FEM_ID Long,LIC_ID Long,GEQ_NUM Long,EOF_INDIC_RESPONSABLE Short,EOF_NB_AVERTISSEMENT Short," &
                "EOF_NB_2MN Short,EOF_INDIC_DISQUALIFICATION Short,LIC_NUM_LICENCE Text,IND_NOM Text,IND_PRENOM Text,LNP Short,DATE_MAJ DateTime", AddressOf OfficielsFeuilles),
            Jeu(15, "salles", Portee.Nationale, "SAL_ID Long,STR_ID Long,SAL_NOM Text,SAL_ADRESSE1 Text,SAL_ADRESSE2 Text,SAL_ADRESSE3 Text," &
                "SAL_ADRESSE4 Text,CP Text,VILLE Text,PAYS Text,SAL_TELEPHONE Text,SAL_NUM_HOMO Text", AddressOf SallesJeu),
            Jeu(16, "sallesclubs", Portee.Nationale, "SAL_ID Long,STR_ID Long", AddressOf SallesClubs),
            Jeu(17, "sanctions", Portee.Nationale, "DSA_ID Long,IND_ID Long,LIC_ID Long,DS_ID Short,CDI_DATE_DEB_SUSPENSION DateTime," &
                "CDI_DATE_FIN_SUSPENSION DateTime,DATE_MAJ DateTime", AddressOf Sanctions),
            Jeu(21, "suiveur_delegue", Portee.Nationale, COLS_LIC & ",HTC_FONCTION Text", AddressOf SuiveursDelegues),
            Jeu(14, "off_table", Portee.Nationale, "TEC_ID Long,IND_ID Long,LIC_ID Long,DATE_FIN_VALIDITE DateTime,DATE_MAJ DateTime", AddressOf OffTable),
            Jeu(22, "indemnites_feuille", Portee.Club, "FEM_ID Long,IND_ID Long,IFM_INDEX Short,IFM_FRAIS_RE Double,IFM_INDEMNITES_RE Double,DATE_MAJ DateTime", AddressOf IndemnitesFeuille),
            Jeu(23, "indemnites_conclusion", Portee.Club, "CON_ID Long,IND_ID Long,INC_INDEX Short,INC_FRAIS_RE Double,INC_INDEMNITES_RE Double,DATE_MAJ DateTime", AddressOf IndemnitesConclusion),
            Jeu(24, "feuille_ext", Portee.Club, "FEM_ID Long,CON_ID Long,JNTS_ID Long,JNTS_LIC Text,JNTS_NOM Text,JNTS_PRENOM Text,FEM_SPEAKER_ID Long," &
                "SPEAKER_LIC Text,SPEAKER_NOM Text,SPEAKER_PRENOM Text,XML_DETAIL_FEUILLE Memo,XML_PARAM_FEUILLE Memo,XML_JOUEURS_FEUILLE Memo,DATE_MAJ DateTime", AddressOf FeuilleExt),
            Jeu(25, "signatures", Portee.Club, "CON_ID Long,LIC_ID Long,TYP_SGN Text,VALEUR Short,MD5_PASSWORD Text,USB_ID Text,DATE_MAJ DateTime", AddressOf Signatures),
            Jeu(32, "blessures2", Portee.Club, "FEM_ID Long,LIC_ID Long,CON_ID Long,BLE_COMMENT Memo,BLE_LOCALISATION Text,BLE_INTERVENTION Short," &
                "BLE_EVACUATION Short,BLE_MALAISE Short,BLE_REPRISEJEU Short,BLE_MEDICAL Text,DATE_MAJ DateTime", AddressOf Blessures),
            Jeu(27, "medecins", Portee.Club, "EMF_ID Long,FEM_ID Long,LIC_ID Long,GEQ_NUM Long,NUM_LICENCE Text,NOM Text,PRENOM Text,NOM_EPOUSE Text,TYPMED Text,DATE_MAJ DateTime", AddressOf Medecins),
            Jeu(33, "reserves", Portee.Nationale, "GEQ_ID Long,RES_AGE_MAX Short,RES_NUM_LICMAX Short", Function(c) Copie(c, "reserves", "GEQ_ID,RES_AGE_MAX,RES_NUM_LICMAX")),
            Jeu(101, "typlicchpt", Portee.Nationale, "TYPLIC_ID Long,GRP_ID Long,COM_SEXE Short,NIV_MIN Short,NIV_MAX Short,MAX_B Short,MAX_BCE Short,MAX_C Short,MAX_D Short,MAX_E Short",
                Function(c) Copie(c, "regles_licences", "TYPLIC_ID,GRP_ID,COM_SEXE,NIV_MIN,NIV_MAX,MAX_B,MAX_BCE,MAX_C,MAX_D,MAX_E")),
            Jeu(40, "equipes_vap", Portee.Nationale, "GEQ_ID Long,STR_ID Long,NJ_ID Short,VAP Short,MAX_E Short,MAX_NON_JIPES Short",
                Function(c) Copie(c, "equipes_vap", "GEQ_ID,STR_ID,NJ_ID,VAP,MAX_E,MAX_NON_JIPES")),
            Jeu(41, "entraineurs_m18", Portee.Nationale, "IND_ID Long,LIC_ID Long", Function(c) ParLicence(c, "entraineurs_m18")),
            Jeu(42, "autorisation_doublage_dtn", Portee.Nationale, "IND_ID Long,LIC_ID Long", Function(c) ParLicence(c, "doublages_dtn")),
            Jeu(34, "equ_convention", Portee.Nationale, "GEQ_ID Long,CP_ID Long", AddressOf EquConvention),
            Jeu(35, "joueurs_dtn", Portee.Nationale, "LIC_ID Long,NUM_LICENCE Text,NIVEAU Short,NIV_MIN Short,NIV_MAX Short,DEL_EQU_RES Short,DEL_CERTIF Short," &
                "DEL_JIPES Short,DEL_RG Short,DEL_AD Short,DEL_DTN Short,DEL_NEO Short,DEL_JOKER Short,DEL_CONV Short,DEL_J2122 Short,ENTR_AUTO Short,DATE_MAJ DateTime", AddressOf JoueursDtn),
            Jeu(36, "jou_surclasst_ligue", Portee.Nationale, "LIC_ID Long,NIV_MIN Short,NIV_MAX Short", Function(c) Copie(c, "surclassements", "LIC_ID,NIV_MIN,NIV_MAX")),
            Jeu(37, "photos", Portee.Comite, "LIC_ID Long,DATE_MAJ DateTime", Function(c) Photos(c, 1)),
            Jeu(38, "photos2", Portee.Club, "LIC_ID Long,DATE_MAJ DateTime", Function(c) Photos(c, 2)),
            Jeu(39, "photos3", Portee.Club, "LIC_ID Long,DATE_MAJ DateTime", Function(c) Photos(c, 3))
        }
        Return l
    End Function

    ' ===== helpers =====

    Private Function Rang(ParamArray kv() As Object) As Dictionary(Of String, Object)
        Dim d As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i = 0 To kv.Length - 2 Step 2
            d(CStr(kv(i))) = kv(i + 1)
        Next
        Return d
    End Function

    Private Function Nul(s As String) As Object
        If s Is Nothing OrElse s.Trim() = "" Then Return Nothing
        Return s.Trim()
    End Function

    Private Function NulN(n As Integer?) As Object
        If n.HasValue Then Return n.Value
        Return Nothing
    End Function

    ''' <summary>Columns copied as they are from a data file.</summary>
    Private Function Copie(c As Contexte, table As String, cols As String) As IEnumerable(Of Dictionary(Of String, Object))
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each l In c.F.D.Table(table)
            Dim d = Rang()
            For Each col In cols.Split(","c)
                d(col) = Nul(l.Txt(col))
            Next
            res.Add(d)
        Next
        Return res
    End Function

    Private Function ParLicence(c As Contexte, table As String) As IEnumerable(Of Dictionary(Of String, Object))
        Return c.F.D.Table(table).Where(Function(l) c.F.Licences.ContainsKey(l.Ent("LIC_ID"))) _
            .Select(Function(l) Rang("IND_ID", c.F.IndId(l.Ent("LIC_ID")).Value, "LIC_ID", l.Ent("LIC_ID")))
    End Function

    ''' <summary>A licence as the licences, arbitres and suiveur_delegue sets give it.</summary>
    Public Function LigneLicence(f As Federation, l As Ligne) As Dictionary(Of String, Object)
        Dim qualifie = l.Txt("ETAT") = "QUALIFIE"
        Dim honor As Object = Nothing
        If f.EstOfficiel(l) AndAlso f.Age(l) >= 18 Then honor = f.FinSaison
        Return Rang("LIC_ID", l.Ent("LIC_ID"), "IND_ID", l.Ent("IND_ID"), "DS_ID", f.Saison, "STR_ID", l.Ent("STR_ID"),
                    "NUM_LICENCE", f.NumLicence(l), "NOM", l.Txt("NOM"), "PRENOM", l.Txt("PRENOM"), "NOM_EPOUSE", Nul(l.Txt("NOM_EPOUSE")),
                    "DATE_NAISSANCE", f.Naissance(l), "CA_ID", Nothing,
                    "DATE_QUALIFICATION", If(qualifie, CType(f.JourN(l, "QUALIF"), Object), Nothing),
                    "QUALITE", l.Txt("QUALITE"), "DATE_FIN_VALIDITE", f.FinSaison, "IND_SEXE", l.Ent("SEXE"), "ETAT", l.Txt("ETAT"),
                    "MUTATION", Nul(l.Txt("MUTATION")), "NATURE_NAT", If(l.Txt("NATURE_NAT") = "", "-", l.Txt("NATURE_NAT")),
                    "DATE_HONORABILITE", honor, "DATE_MAJ", f.DateMaj)
    End Function

    ''' <summary>The committee a request is about: _STR_COMITE_ID when it names one, else that of _STR_ID.</summary>
    Private Function ComiteDe(c As Contexte) As Integer
        If c.F.TypeStructure(c.ComiteId) = 3 Then Return c.ComiteId
        If c.F.TypeStructure(c.StrId) = 3 Then Return c.StrId
        If c.F.Structures.ContainsKey(c.StrId) AndAlso c.F.TypeStructure(c.StrId) = 4 Then Return c.F.Structures(c.StrId).Ent("STR_COMITE")
        Return 0
    End Function

    ''' <summary>
    ''' The licences of the three sets: 1 = the clubs of the committee (and of the structure asked);
    ''' 2 = the other clubs met in the structure's pools; 3 = the persons designated on those matches
    ''' and the clubs tied by a convention, not already in 1 or 2.
    ''' </summary>
    Public Function LicencesDe(c As Contexte, ensemble As Integer) As List(Of Ligne)
        Dim f = c.F
        Dim clubs1 As New HashSet(Of Integer)(f.ClubsSous(c.StrId))
        Dim com = ComiteDe(c)
        If com <> 0 Then clubs1.UnionWith(f.ClubsSous(com))
        Dim lic1 = f.LicencesDesClubs(clubs1)
        If ensemble = 1 Then Return lic1
        If c.F.TypeStructure(c.StrId) = 0 Then Return New List(Of Ligne)
        Dim pools = f.PoolsDe(c.StrId)
        Dim clubs2 As New HashSet(Of Integer)(f.EquipesDe(pools).Select(Function(e) e.Ent("STR_ID")))
        clubs2.ExceptWith(clubs1)
        Dim lic2 = f.LicencesDesClubs(clubs2)
        If ensemble = 2 Then Return lic2
        Dim deja As New HashSet(Of Integer)(lic1.Concat(lic2).Select(Function(l) l.Ent("LIC_ID")))
        Dim ids As New SortedSet(Of Integer)
        For Each r In f.RencontresDe(pools)
            For Each col In {"ARB1", "ARB2", "DELEGUE", "SUIVEUR"}
                If r.L.EntN(col).HasValue Then ids.Add(r.L.Ent(col))
            Next
        Next
        Dim tous As New HashSet(Of Integer)(clubs1) : tous.UnionWith(clubs2)
        For Each l In f.LicencesDesClubs(f.Partenaires(tous)) : ids.Add(l.Ent("LIC_ID")) : Next
        Return ids.Where(Function(i) Not deja.Contains(i) AndAlso f.Licences.ContainsKey(i)).Select(Function(i) f.Licences(i)).ToList()
    End Function

    ' ===== national sets =====

    Private Function Structures(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return c.F.Structures.Values.OrderBy(Function(s) s.Ent("STR_ID")).Select(Function(s) Rang(
            "STR_ID", s.Ent("STR_ID"), "STR_NUM", s.Txt("STR_NUM"), "STR_NOM", s.Txt("STR_NOM"), "TYS_ID", s.Ent("TYS_ID"),
            "SST_STATUT", s.Ent("SST_STATUT"), "STR_COMITE", s.Ent("STR_COMITE"), "STR_LIGUE", s.Ent("STR_LIGUE")))
    End Function

    Private Function Combinaisons(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return c.F.D.Table("qualites").Select(Function(q) Rang("LICCOMB_ID", q.Ent("LICCOMB_ID"), "LICCOMB_LIB", q.Txt("LICCOMB_LIB")))
    End Function

    Private Function LicencesEnsemble(c As Contexte, ensemble As Integer) As IEnumerable(Of Dictionary(Of String, Object))
        Return LicencesDe(c, ensemble).Select(Function(l) LigneLicence(c.F, l))
    End Function

    Private Function Arbitres(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each a In c.F.D.Table("arbitres")
            If Not c.F.Licences.ContainsKey(a.Ent("LIC_ID")) Then Continue For
            Dim d = LigneLicence(c.F, c.F.Licences(a.Ent("LIC_ID")))
            For Each col In {"ARB_ID", "NJ_ID", "ARB_STATUT", "ARB_GRADE", "ARB_GROUPE", "ARB_APPELLATION"}
                d(col) = a.Ent(col)
            Next
            res.Add(d)
        Next
        Return res
    End Function

    Private Function SallesJeu(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return c.F.Salles.Select(Function(s) Rang("SAL_ID", s.Ent("SAL_ID"), "STR_ID", s.Ent("STR_ID"), "SAL_NOM", s.Txt("SAL_NOM"),
            "SAL_ADRESSE1", Nul(s.Txt("ADRESSE1")), "SAL_ADRESSE2", Nul(s.Txt("ADRESSE2")), "CP", s.Txt("CP"), "VILLE", s.Txt("VILLE"),
            "PAYS", "FRANCE", "SAL_TELEPHONE", Nul(s.Txt("TELEPHONE")), "SAL_NUM_HOMO", Nul(s.Txt("NUM_HOMO"))))
    End Function

    Private Function SallesClubs(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each s In c.F.Salles
            Dim clubs As New SortedSet(Of Integer) From {s.Ent("STR_ID")}
            For Each p In s.Txt("AUTRES_CLUBS").Split(","c)
                If p.Trim() <> "" Then clubs.Add(CInt(p))
            Next
            For Each cl In clubs
                res.Add(Rang("SAL_ID", s.Ent("SAL_ID"), "STR_ID", cl))
            Next
        Next
        Return res
    End Function

    Private Function Sanctions(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return c.F.D.Table("sanctions").Where(Function(s) c.F.Licences.ContainsKey(s.Ent("LIC_ID"))).Select(Function(s) Rang(
            "DSA_ID", s.Ent("DSA_ID"), "IND_ID", c.F.IndId(s.Ent("LIC_ID")).Value, "LIC_ID", s.Ent("LIC_ID"), "DS_ID", c.F.Saison,
            "CDI_DATE_DEB_SUSPENSION", c.F.JourN(s, "DEBUT"), "CDI_DATE_FIN_SUSPENSION", c.F.JourN(s, "FIN"), "DATE_MAJ", c.F.DateMaj))
    End Function

    Private Function SuiveursDelegues(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each s In c.F.D.Table("suiveurs_delegues")
            If Not c.F.Licences.ContainsKey(s.Ent("LIC_ID")) Then Continue For
            Dim d = LigneLicence(c.F, c.F.Licences(s.Ent("LIC_ID")))
            d("HTC_FONCTION") = s.Txt("HTC_FONCTION")
            res.Add(d)
        Next
        Return res
    End Function

    Private Function OffTable(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return c.F.D.Table("officiels_table").Where(Function(o) c.F.Licences.ContainsKey(o.Ent("LIC_ID"))).Select(Function(o) Rang(
            "TEC_ID", o.Ent("TEC_ID"), "IND_ID", c.F.IndId(o.Ent("LIC_ID")).Value, "LIC_ID", o.Ent("LIC_ID"),
            "DATE_FIN_VALIDITE", If(c.F.JourN(o, "FIN_VALIDITE"), c.F.FinSaison), "DATE_MAJ", c.F.DateMaj))
    End Function

    Private Function EquConvention(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return c.F.Equipes.Values.Where(Function(e) e.EntN("CP_ID").HasValue).OrderBy(Function(e) e.Ent("GEQ_ID")) _
            .Select(Function(e) Rang("GEQ_ID", e.Ent("GEQ_ID"), "CP_ID", e.Ent("CP_ID")))
    End Function

    Private Function JoueursDtn(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each d In c.F.D.Table("dtn")
            If Not c.F.Licences.ContainsKey(d.Ent("LIC_ID")) Then Continue For
            Dim r = Rang("LIC_ID", d.Ent("LIC_ID"), "NUM_LICENCE", c.F.NumLicence(c.F.Licences(d.Ent("LIC_ID"))), "DATE_MAJ", c.F.DateMaj)
            For Each col In {"NIVEAU", "NIV_MIN", "NIV_MAX", "DEL_EQU_RES", "DEL_CERTIF", "DEL_JIPES", "DEL_RG", "DEL_AD", "DEL_DTN", "DEL_NEO",
                             "DEL_JOKER", "DEL_CONV", "DEL_J2122", "ENTR_AUTO"}
                r(col) = d.Ent(col)
            Next
            res.Add(r)
        Next
        Return res
    End Function

    Private Function Photos(c As Contexte, ensemble As Integer) As IEnumerable(Of Dictionary(Of String, Object))
        Return LicencesDe(c, ensemble).Where(Function(l) l.Rempli("PHOTO")) _
            .Select(Function(l) Rang("LIC_ID", l.Ent("LIC_ID"), "DATE_MAJ", c.F.JourN(l, "PHOTO").Value.AddHours(9)))
    End Function

    ' ===== per-structure sets: pools, teams, matches =====

    Private Function Championnats(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each g In c.F.PoolsDe(c.StrId)
            Dim p = c.F.Pools(g)
            Dim beach = c.F.EstBeach(g)
            res.Add(Rang("GRP_ID", g, "GRP_NOM", p.Txt("GRP_NOM"), "COM_ID", p.Ent("COM_ID"), "COM_NOM", p.Txt("COM_NOM"), "COM_TYPE", If(beach, 2, 1),
                "COM_SEXE", p.Ent("COM_SEXE"), "COM_AGE_MIN", p.Ent("AGE_MIN"), "COM_AGE_MAX", p.Ent("AGE_MAX", 99),
                "COM_INDIC_BRULAGE", If(p.Ent("NB_BRULAGE") > 0, 1, 0), "COM_NB_BRULAGE", p.Ent("NB_BRULAGE"),
                "PHA_ID", p.Ent("PHA_ID"), "PHA_NOM", p.Txt("PHA_NOM"), "PHA_CLA_ID", If(beach, 29, 0), "PHA_NB_BRULAGE", p.Ent("NB_BRULAGE"),
                "PHA_SCORE_FORFAIT_V", p.Ent("FORFAIT_V"), "PHA_SCORE_FORFAIT_P", p.Ent("FORFAIT_P"),
                "PHA_NB_OFFICIELS", p.Ent("NB_OFFICIELS", 4), "PHA_NB_JOUEURS", p.Ent("NB_JOUEURS", 14), "PHA_INDIC_POLICE_TERRAIN", p.Ent("POLICE_TERRAIN"),
                "PHA_NB_PERIODE", NulN(p.EntN("NB_PERIODES")), "PHA_DUREE_PERIODE", NulN(p.EntN("DUREE_PERIODE")), "PHA_DUREE_EXCLU", NulN(p.EntN("DUREE_EXCLU")),
                "PHA_NB_TPS_MORT", NulN(p.EntN("NB_TPS_MORT")), "PHA_DUREE_TPS_MORT", NulN(p.EntN("DUREE_TPS_MORT")),
                "NJ_ID", p.Ent("NJ_ID"), "CODE_SELRIVAN", p.Txt("CODE_SELRIVAN"), "strorg", p.Ent("STR_ORG"), "AMICAL", p.Ent("AMICAL"),
                "FRAIS_ARB", p.Ent("FRAIS_ARB", 1), "OFF_CARTE", p.Ent("OFF_CARTE"), "SEC_VIS", p.Ent("SEC_VIS"), "NOMFICHLOGO", Nul(p.Txt("LOGO")),
                "COMP_TYPE_ID", If(beach, 1019, 3), "DS_ID", c.F.Saison))
        Next
        Return res
    End Function

    Private Function EquipesChamp(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return c.F.EquipesDe(c.F.PoolsDe(c.StrId)).Select(Function(e) Rang("GEQ_ID", e.Ent("GEQ_ID"), "TYP_EQ", 1, "GEQ_NOM", e.Txt("GEQ_NOM"),
            "GEQ_NUM", e.Ent("GEQ_NUM", 1), "GRP_ID", e.Ent("GRP_ID"), "STR_ID", e.Ent("STR_ID"), "CP_ID", NulN(e.EntN("CP_ID")),
            "GEQ_INDIC_FORFAIT", 0, "GEQ_DATE_FORFAIT", Nothing, "GEQ_IS_EXEMPT", 0))
    End Function

    Private Function Conclusions(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim f = c.F
        Dim rencs = f.RencontresDe(f.PoolsDe(c.StrId))
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each r In rencs
            ' A match day is the Friday-to-Sunday weekend of its first match in the pool.
            Dim premier = f.Rencontres.Where(Function(x) x.GrpId = r.GrpId AndAlso x.Journee = r.Journee).Min(Function(x) x.DateRenc)
            Dim deb = Federation.LundiDe(premier).AddDays(4), fin = Federation.LundiDe(premier).AddDays(6)
            res.Add(Rang("CON_ID", r.ConId, "GRP_ID", r.GrpId, "REN_ID", r.ConId, "JSP_ID", r.GrpId * 100 + r.Journee, "JSP_NUM_JOUR", r.Journee,
                "JSP_DATE_DEB", deb, "JSP_DATE_FIN", fin,
                "JSP_INDIC_VENDREDI", 1, "JSP_INDIC_SAMEDI", 1, "JSP_INDIC_DIMANCHE", 1,
                "CON_CODE_RENC", r.Code, "CON_DATE_RENC", r.DateRenc, "CON_HEURE_RENC", New Date(1899, 12, 30).Add(r.Heure),
                "GEQ_ID_1", r.Geq1, "GEQ_ID_2", r.Geq2, "GEQ_ID_H", NulN(r.GeqH), "SAL_ID", NulN(r.SalId),
                "FEM_ID", If(r.Jouee, CType(r.FemId, Object), Nothing), "CON_STATUT", If(r.Jouee, 2, 1),
                "CON_ARB1_ID", NulN(IndDe(f, r.L, "ARB1")), "CON_ARB2_ID", NulN(IndDe(f, r.L, "ARB2")),
                "CON_DELEGUE_ID", NulN(IndDe(f, r.L, "DELEGUE")), "CON_SUIVEUR_ID", NulN(IndDe(f, r.L, "SUIVEUR")),
                "CON_SECRETAIRE_ID", Nothing, "CON_CHRONO_ID", Nothing, "CON_TUTEUR_ID", Nothing,
                "ALLER", 1, "GRE_INDIC_INV_A", 0, "GRE_INDIC_INV_R", 0))
        Next
        Return res
    End Function

    Private Function IndDe(f As Federation, l As Ligne, col As String) As Integer?
        Dim lic = l.EntN(col)
        If lic.HasValue Then Return f.IndId(lic.Value)
        Return Nothing
    End Function

    ''' <summary>The clubs of the structure and those met in its pools.</summary>
    Private Function ClubsConcernes(c As Contexte) As HashSet(Of Integer)
        Dim clubs As New HashSet(Of Integer)(c.F.ClubsSous(c.StrId))
        clubs.UnionWith(c.F.EquipesDe(c.F.PoolsDe(c.StrId)).Select(Function(e) e.Ent("STR_ID")))
        Return clubs
    End Function

    Private Function ClubsConventions(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim clubs = ClubsConcernes(c)
        Return c.F.D.Table("conventions").Where(Function(cv) clubs.Contains(cv.Ent("STR_MASTER")) OrElse clubs.Contains(cv.Ent("STR_CONV"))) _
            .Select(Function(cv) Rang("CP_ID", cv.Ent("CP_ID"), "STR_MASTER", cv.Ent("STR_MASTER"), "STR_CONV", cv.Ent("STR_CONV"),
                "CP_NIV_JEU", cv.Ent("NIV_JEU"), "CP_SEXE", cv.Ent("SEXE"), "CP_DEBUT", c.F.DebutSaison, "CP_FIN", c.F.FinSaison, "DS_ID", c.F.Saison))
    End Function

    ' ===== sheets of the matches played =====

    ''' <summary>Matches played in the structure's pools.</summary>
    Private Function Jouees(c As Contexte) As List(Of Rencontre)
        Return c.F.RencontresDe(c.F.PoolsDe(c.StrId)).Where(Function(r) r.Jouee).ToList()
    End Function

    Private Function DateFeuille(r As Rencontre) As Date
        Return r.DateRenc.Add(r.Heure).AddHours(3)
    End Function

    ''' <summary>
    ''' The points of each period as the sheet counts them (home, away): handball has one, the score; a beach
    ''' match has two sets, the first one's points given as half time (MT) and the second one's as the rest of the score.
    ''' </summary>
    Private Function Periodes(f As Federation, r As Rencontre) As List(Of (Integer, Integer))
        If Not f.EstBeach(r.GrpId) Then Return New List(Of (Integer, Integer)) From {(r.Score1.Value, r.Score2.Value)}
        Dim p1 = (If(r.Mt1, 0), If(r.Mt2, 0))
        Return New List(Of (Integer, Integer)) From {p1, (r.Score1.Value - p1.Item1, r.Score2.Value - p1.Item2)}
    End Function

    ''' <summary>The final score of the sheet: the goals in handball, the sets won in beach (as the program saves its beach sheets).</summary>
    Private Function ScoreFinal(f As Federation, r As Rencontre) As (Integer, Integer)
        If Not f.EstBeach(r.GrpId) Then Return (r.Score1.Value, r.Score2.Value)
        Dim p = Periodes(f, r)
        Return (p.Where(Function(x) x.Item1 > x.Item2).Count(), p.Where(Function(x) x.Item2 > x.Item1).Count())
    End Function

    Private Sub Personne(d As Dictionary(Of String, Object), f As Federation, role As String, licId As Integer?)
        If Not licId.HasValue OrElse Not f.Licences.ContainsKey(licId.Value) Then Return
        Dim l = f.Licences(licId.Value)
        d("FEM_" & role & "_ID") = licId.Value
        d(role & "_LIC") = f.NumLicence(l)
        d(role & "_NOM") = l.Txt("NOM")
        d(role & "_PRENOM") = l.Txt("PRENOM")
    End Sub

    Private Function Feuilles(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim f = c.F
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each r In Jouees(c)
            Dim fin = ScoreFinal(f, r)
            Dim d = Rang("FEM_ID", r.FemId, "CON_ID", r.ConId, "FEM_STATUT", "JOUE", "TYPE_PDF", If(f.EstBeach(r.GrpId), 2, 0),
                "FEM_INDIC_SIGN_CAP_R", 1, "FEM_INDIC_SIGN_CAP_V", 1, "FEM_INDIC_SIGN_ARB", 1, "FEM_INDIC_SIGN_ARB2", 1,
                "FEM_INDIC_ARB_NEUTRE", 1, "FEM_INDIC_ARB_CLUB", 0, "FEM_INDIC_SORT", 0, "FEM_INDIC_RAPPORT", 0, "FEM_INDIC_RECLAMATION", 0,
                "FEM_SCORE_MITEMPS_R", NulN(r.Mt1), "FEM_SCORE_MITEMPS_V", NulN(r.Mt2), "FEM_SCORE_FINAL_R", fin.Item1, "FEM_SCORE_FINAL_V", fin.Item2,
                "FEM_SCORE_PROLOG1_R", 0, "FEM_SCORE_PROLOG1_V", 0, "FEM_SCORE_PROLOG2_R", 0, "FEM_SCORE_PROLOG2_V", 0,
                "FEM_SCORE_PENALTY_R", 0, "FEM_SCORE_PENALTY_V", 0, "FEM_SCORE_HOMO_R", fin.Item1, "FEM_SCORE_HOMO_V", fin.Item2,
                "FEM_DATE_SCORE_HOMO", DateFeuille(r).AddDays(2),
                "FEM_INDIC_PENALITE_R", 0, "FEM_INDIC_PENALITE_V", 0, "FEM_INDIC_FORFAIT_R", 0, "FEM_INDIC_FORFAIT_V", 0,
                "FEM_DATE_RENC", r.DateRenc, "FEM_HEURE_RENC", New Date(1899, 12, 30).Add(r.Heure), "SAL_ID", NulN(r.SalId),
                "DATE_MAJ", DateFeuille(r))
            Personne(d, f, "ARB1", r.L.EntN("ARB1"))
            Personne(d, f, "ARB2", r.L.EntN("ARB2"))
            Personne(d, f, "DELEGUE", r.L.EntN("DELEGUE"))
            Personne(d, f, "SUIVEUR", r.L.EntN("SUIVEUR"))
            ' The hall manager is the home club's first official; its table official keeps the score sheet and the clock.
            Dim clubH = f.Equipes(If(r.GeqH, r.Geq1)).Ent("STR_ID")
            Dim police = f.Officiels(If(r.GeqH, r.Geq1)).LastOrDefault()
            If police IsNot Nothing Then Personne(d, f, "POLICE", police.Ent("LIC_ID"))
            Dim table = f.OfficielTableDuClub(clubH)
            If table IsNot Nothing Then
                Personne(d, f, "SECRETAIRE", table.Ent("LIC_ID"))
                Personne(d, f, "CHRONO", table.Ent("LIC_ID"))
            End If
            res.Add(d)
        Next
        Return res
    End Function

    ''' <summary>
    ''' Each team's players on the sheet of a played match, with the goals of each period shared out (in beach, a
    ''' spectacular goal (DBL) of two points and the simple goals per set, as the program saves a beach sheet).
    ''' </summary>
    Private Function JoueursFeuilles(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim f = c.F
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each r In Jouees(c)
            Dim beach = f.EstBeach(r.GrpId)
            Dim scores = Periodes(f, r)
            For Each cote In {1, 2}
                Dim geq = If(cote = 1, r.Geq1, r.Geq2)
                Dim marque = If(cote = 1, r.Score1.Value, r.Score2.Value)
                Dim joueurs = f.Joueurs(geq, r.DateRenc)
                ' The first player keeps goal; the goals go to the others by weights drawn from their licence.
                Dim poids = joueurs.Select(Function(j, i) If(i = 0, 0, ((j.Ent("LIC_ID") + r.ConId) Mod 4) + 1)).ToList()
                Dim total = Math.Max(1, poids.Sum())
                Dim partage = Function(n As Integer) As List(Of Integer)
                                  Dim b = poids.Select(Function(p) n * p \ total).ToList()
                                  Dim reste = n - b.Sum()
                                  Dim k = 1
                                  While reste > 0 AndAlso joueurs.Count > 1
                                      b(k) += 1 : reste -= 1
                                      k = If(k + 1 >= joueurs.Count, 1, k + 1)
                                  End While
                                  Return b
                              End Function
                Dim lignes = joueurs.Select(Function(j, i) Rang("FEM_ID", r.FemId, "LIC_ID", j.Ent("LIC_ID"), "GEQ_NUM", geq, "EJO_NUM_JOUEUR", i + 1,
                        "EJO_INDIC_CAPITAINE", If(i = 1, 1, 0), "EJO_NB_BUTS", 0, "EJO_NB_TIRS", 0, "EJO_NB_ARRETS", 0, "EJO_NB_7M", 0, "EJO_NB_DBL", 0,
                        "EJO_NB_BUTS2", 0, "EJO_NB_TIRS2", 0, "EJO_NB_ARRETS2", 0, "EJO_NB_7M2", 0, "EJO_NB_DBL2", 0,
                        "EJO_NB_BUTS3", 0, "EJO_NB_TIRS3", 0, "EJO_NB_ARRETS3", 0, "EJO_NB_7M3", 0, "EJO_NB_DBL3", 0,
                        "EJO_NB_AVERTISSEMENT", If(i = 2, 1, 0), "EJO_NB_2MN", If(i = 3 AndAlso marque Mod 2 = 1, 1, 0),
                        "EJO_INDIC_DISQUALIFICATION", 0, "EJO_INDIC_RAPPORT", 0, "TPS_JEU", Nothing,
                        "LIC_NUM_LICENCE", f.NumLicence(j), "IND_NOM", j.Txt("NOM"), "IND_PRENOM", j.Txt("PRENOM"), "LNP", 0, "DATE_MAJ", DateFeuille(r))).ToList()
                For p = 0 To scores.Count - 1
                    Dim suffixe = If(p = 0, "", CStr(p + 1))
                    Dim points = If(cote = 1, scores(p).Item1, scores(p).Item2)
                    Dim contre = If(cote = 1, scores(p).Item2, scores(p).Item1)
                    ' Handball counts its 7 m goals among the goals; a beach set counts goals plus two per spectacular goal.
                    Dim dbl = If(beach AndAlso points >= 2 AndAlso joueurs.Count > 1, 1, 0)
                    Dim buts = partage(points - 2 * dbl)
                    For i = 0 To joueurs.Count - 1
                        lignes(i)("EJO_NB_BUTS" & suffixe) = buts(i)
                        lignes(i)("EJO_NB_DBL" & suffixe) = If(i = 1, dbl, 0)
                        lignes(i)("EJO_NB_7M" & suffixe) = If(i = 1 AndAlso Not beach, Math.Min(buts(i), 2), 0)
                        lignes(i)("EJO_NB_TIRS" & suffixe) = If(i = 0, 0, buts(i) + If(i = 1, dbl, 0) + poids(i) Mod 3)
                        lignes(i)("EJO_NB_ARRETS" & suffixe) = If(i = 0, contre \ 3 + 4, 0)
                    Next
                Next
                res.AddRange(lignes)
            Next
        Next
        Return res
    End Function

    Private Function OfficielsFeuilles(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim f = c.F
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each r In Jouees(c)
            For Each geq In {r.Geq1, r.Geq2}
                Dim offs = f.Officiels(geq)
                For i = 0 To offs.Count - 1
                    Dim o = offs(i)
                    res.Add(Rang("FEM_ID", r.FemId, "LIC_ID", o.Ent("LIC_ID"), "GEQ_NUM", geq, "EOF_INDIC_RESPONSABLE", If(i = 0, 1, 0),
                        "EOF_NB_AVERTISSEMENT", 0, "EOF_NB_2MN", 0, "EOF_INDIC_DISQUALIFICATION", 0, "LIC_NUM_LICENCE", f.NumLicence(o),
                        "IND_NOM", o.Txt("NOM"), "IND_PRENOM", o.Txt("PRENOM"), "LNP", 0, "DATE_MAJ", DateFeuille(r)))
                Next
            Next
        Next
        Return res
    End Function

    Private Function FeuilleExt(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return Jouees(c).Select(Function(r) Rang("FEM_ID", r.FemId, "CON_ID", r.ConId, "DATE_MAJ", DateFeuille(r)))
    End Function

    ''' <summary>The signatures of a played sheet: both referees and both captains.</summary>
    Private Function Signatures(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim f = c.F
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each r In Jouees(c)
            Dim signe = Sub(typ As String, licId As Integer?)
                            If licId.HasValue Then res.Add(Rang("CON_ID", r.ConId, "LIC_ID", licId.Value, "TYP_SGN", typ, "VALEUR", 1, "DATE_MAJ", DateFeuille(r)))
                        End Sub
            signe("ARB1", r.L.EntN("ARB1"))
            signe("ARB2", r.L.EntN("ARB2"))
            Dim capR = f.Joueurs(r.Geq1, r.DateRenc).Skip(1).FirstOrDefault()
            Dim capV = f.Joueurs(r.Geq2, r.DateRenc).Skip(1).FirstOrDefault()
            If capR IsNot Nothing Then signe("REC", capR.Ent("LIC_ID"))
            If capV IsNot Nothing Then signe("VIS", capV.Ent("LIC_ID"))
        Next
        Return res
    End Function

    ''' <summary>Referees' allowances, for pools that pay them (FRAIS_ARB), at the pool's rate.</summary>
    Private Function Indemnites(c As Contexte, faites As Boolean) As List(Of (Rencontre, Integer, Integer, Double))
        Dim f = c.F
        Dim res As New List(Of (Rencontre, Integer, Integer, Double))
        For Each r In f.RencontresDe(f.PoolsDe(c.StrId))
            If r.Jouee <> faites OrElse f.Pools(r.GrpId).Ent("FRAIS_ARB", 1) = 0 Then Continue For
            Dim taux = f.Pools(r.GrpId).Ent("INDEMNITE_ARB", If(f.EstBeach(r.GrpId), 20, 35))
            Dim idx = 0
            For Each col In {"ARB1", "ARB2"}
                idx += 1
                Dim ind = IndDe(f, r.L, col)
                If ind.HasValue Then res.Add((r, ind.Value, idx, CDbl(taux)))
            Next
        Next
        Return res
    End Function

    Private Function IndemnitesFeuille(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return Indemnites(c, True).Select(Function(t) Rang("FEM_ID", t.Item1.FemId, "IND_ID", t.Item2, "IFM_INDEX", t.Item3,
            "IFM_FRAIS_RE", 0.0, "IFM_INDEMNITES_RE", t.Item4, "DATE_MAJ", DateFeuille(t.Item1)))
    End Function

    Private Function IndemnitesConclusion(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Return Indemnites(c, False).Select(Function(t) Rang("CON_ID", t.Item1.ConId, "IND_ID", t.Item2, "INC_INDEX", t.Item3,
            "INC_FRAIS_RE", 0.0, "INC_INDEMNITES_RE", t.Item4, "DATE_MAJ", c.F.DateMaj))
    End Function

    Private Function Blessures(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim parCon = Jouees(c).ToDictionary(Function(r) r.ConId)
        Return c.F.D.Table("blessures").Where(Function(b) parCon.ContainsKey(b.Ent("CON_ID"))).Select(Function(b) Rang(
            "FEM_ID", parCon(b.Ent("CON_ID")).FemId, "LIC_ID", b.Ent("LIC_ID"), "CON_ID", b.Ent("CON_ID"), "BLE_COMMENT", b.Txt("COMMENTAIRE"),
            "BLE_LOCALISATION", b.Txt("LOCALISATION"), "BLE_INTERVENTION", b.Ent("INTERVENTION"), "BLE_EVACUATION", b.Ent("EVACUATION"),
            "BLE_MALAISE", 0, "BLE_REPRISEJEU", b.Ent("REPRISE_JEU"), "BLE_MEDICAL", Nul(b.Txt("MEDICAL")), "DATE_MAJ", DateFeuille(parCon(b.Ent("CON_ID")))))
    End Function

    Private Function Medecins(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        ' No doctor or physiotherapist is named in the data: the set is empty.
        Return New List(Of Dictionary(Of String, Object))
    End Function

    ' ===== match counts (brulages) =====

    ''' <summary>Matches played per licence and level, over every sheet of the federation.</summary>
    Private Function Comptes(f As Federation) As Dictionary(Of (Integer, Integer), (Integer, Date))
        Dim res As New Dictionary(Of (Integer, Integer), (Integer, Date))
        For Each r In f.Rencontres.Where(Function(x) x.Jouee).OrderBy(Function(x) x.DateRenc)
            Dim nj = f.Pools(r.GrpId).Ent("NJ_ID")
            For Each geq In {r.Geq1, r.Geq2}
                For Each j In f.Joueurs(geq, r.DateRenc)
                    Dim cle = (j.Ent("LIC_ID"), nj)
                    Dim v As (Integer, Date) = Nothing
                    If res.TryGetValue(cle, v) Then res(cle) = (v.Item1 + 1, r.DateRenc) Else res(cle) = (1, r.DateRenc)
                Next
            Next
        Next
        Return res
    End Function

    Private Function SeuilBrulage(f As Federation, nj As Integer) As Integer
        Dim p = f.Pools.Values.FirstOrDefault(Function(x) x.Ent("NJ_ID") = nj)
        Return If(p Is Nothing, 0, p.Ent("NB_BRULAGE"))
    End Function

    Private Function LigneBrulage(f As Federation, licId As Integer, nj As Integer, n As Integer, dernier As Date?) As Dictionary(Of String, Object)
        Dim seuil = SeuilBrulage(f, nj)
        Dim auto = seuil > 0 AndAlso n >= seuil
        Return Rang("LIC_ID", licId, "NJ_ID", nj, "BJO_NB_MATCHS", n, "BJO_INDIC_MANUEL", 0, "BJO_INDIC_AUTO", If(auto, 1, 0),
                    "BJO_DATE_MANUEL", Nothing, "BJO_DATE_AUTO", If(auto, CType(dernier, Object), Nothing), "DATE_MAJ", f.DateMaj)
    End Function

    Private Function Brulages(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim f = c.F
        Dim lics = New HashSet(Of Integer)(f.LicencesDesClubs(ClubsConcernes(c)).Select(Function(l) l.Ent("LIC_ID")))
        Return Comptes(f).Where(Function(kv) lics.Contains(kv.Key.Item1)).OrderBy(Function(kv) kv.Key.Item1).ThenBy(Function(kv) kv.Key.Item2) _
            .Select(Function(kv) LigneBrulage(f, kv.Key.Item1, kv.Key.Item2, kv.Value.Item1, kv.Value.Item2))
    End Function

    ''' <summary>The players and officials named in the conventions of the clubs concerned, with their match counts (level 0 when none).</summary>
    Private Function BrulagesConventions(c As Contexte) As IEnumerable(Of Dictionary(Of String, Object))
        Dim f = c.F
        Dim clubs = ClubsConcernes(c)
        Dim cps As New HashSet(Of Integer)(f.D.Table("conventions").Where(Function(cv) clubs.Contains(cv.Ent("STR_MASTER")) OrElse clubs.Contains(cv.Ent("STR_CONV"))) _
                                           .Select(Function(cv) cv.Ent("CP_ID")))
        Dim cpt = Comptes(f)
        Dim res As New List(Of Dictionary(Of String, Object))
        For Each jc In f.D.Table("joueurs_conventions")
            Dim licId = jc.Ent("LIC_ID")
            If Not cps.Contains(jc.Ent("CP_ID")) OrElse Not f.Licences.ContainsKey(licId) Then Continue For
            Dim siens = cpt.Where(Function(kv) kv.Key.Item1 = licId).ToList()
            Dim lignes As New List(Of Dictionary(Of String, Object))
            If siens.Count = 0 Then
                lignes.Add(LigneBrulage(f, licId, 0, 0, Nothing))
            Else
                For Each kv In siens : lignes.Add(LigneBrulage(f, licId, kv.Key.Item2, kv.Value.Item1, kv.Value.Item2)) : Next
            End If
            For Each d In lignes
                d("IND_ID") = f.IndId(licId).Value
                d("CP_ID") = jc.Ent("CP_ID")
                d("JOU_OFF") = If(jc.Txt("JOU_OFF") = "", "J", jc.Txt("JOU_OFF"))
                d("DATE_VALID") = f.DebutSaison
                res.Add(d)
            Next
        Next
        Return res
    End Function
End Module
