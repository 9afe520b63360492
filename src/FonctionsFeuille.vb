' Holds the application-wide settings and lookup data in one module, so every member is a single
' shared field that any code in the program can read or overwrite. Configuration strings give
' directories, file names and server addresses. Fixed arrays map small integer codes to labels or
' list the codes that belong to a category. Shared objects include a data container, two database
' connections and form references, created empty or unopened when the module is first used. Field
' initializers run in the order written, and later fields read earlier ones, so declaration order
' matters.
Option Strict Off
Option Explicit On
Imports MigraDoc
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports PdfSharp
Imports Renci.SshNet
Imports System.Windows.Forms
Imports ICSharpCode
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports SaisieFeuilleHand.selrivan
Imports Hostonet
Imports System.Management
Imports System.Security.Cryptography
Imports System.Windows.Interop
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Reflection
Imports OleDb

Partial Module FonctionsFeuille
    ''' <summary>
    ''' Despite the CONST_ prefix, these are ordinary writable Public fields, not Const
    ''' declarations. The empty ones hold an empty string until other code assigns them.
    ''' </summary>
    Public CONST_REPDATA As String = ""
    Public CONST_NOMFICHDATA As String = ""
    Public CONST_STRMAILEXPE As String = ""
    Public CONST_STRMAILDESTI As String = ""
    ''' <summary>
    ''' This is an Integer field rather than a constant, so it can be changed at run time and every
    ''' reader sees the new value.
    ''' </summary>
    Public CONST_SAISON As Integer = 19
    Public CONST_MODEESSAI As Boolean = False
    Public CONST_URLTELECH_LIC As String = "https://telfdme.federation.example/Tel_fdme/TrouveLic.php"
    ''' <summary>
    ''' The main download address and its backup currently hold the same string, so switching to the
    ''' backup reaches the same endpoint.
    ''' </summary>
    Public CONST_URLTELECH As String = "https://telfdme.federation.example/Tel_fdme/Telech_F4.php"
    Public CONST_URLTELECHSECOURS As String = "https://telfdme.federation.example/Tel_fdme/Telech_F4.php"
    Public CONST_TESTCONNEXION As String = " https://services.federation.example/ihand-ws/service/identification/"
    ''' <summary>
    ''' Declared without an As clause, so with Option Strict Off this field is typed Object and
    ''' holds a String at run time.
    ''' </summary>
    Public CONST_TESTCONNEXIONSECOURS = "https://services.federation.example/ihand-ws/service/identification/"
    Public CONST_NOMFICHSVE As String = "5759014.mdb"
    Public CONST_REPFEUILLES As String = ""
    Public CONST_NOMREPFEUILLES As String = "SauveFeuillesHand"
    Public CONST_NOMFICHLOG As String = "LogFeuille.log"
    Public CONST_NOMREPSAUVE As String = "SauveFeuilles"
    Public CONST_URLSUPPORT As String = "http://support.federation.example/"
    ''' <summary>
    ''' Ends with a backslash, so a file name can be appended with plain concatenation.
    ''' </summary>
    Public CONST_TEMPDIR As String = "c:\temp\"
    Public CONST_URLCACHE As String = "https://telfdme.federation.example/Cache_fdme/"
    Public CONST_INFOMAJ As String = "La mise à jour du logiciel n'a pu être vérifiée sur le serveur distant"
    ''' <summary>
    ''' These two Boolean flags start as False and True, and code anywhere in the program can change
    ''' them.
    ''' </summary>
    Public CONST_DATATELECHARGEE As Boolean = False
    Public CONST_COMPRESSIONOK As Boolean = True
    Public CONST_URLTELPHOTOS As String = "https://services.federation.example/ihand-ws/images/"
    ''' <summary>
    ''' Ends with "?", so query parameters are appended directly after it.
    ''' </summary>
    Public CONST_URLREMONTEESCORE As String = "https://telfdme.federation.example/Tel_fdme/MajScore.php?"
    ''' <summary>
    ''' These base addresses end with "/", so a file name is appended without adding a separator.
    ''' </summary>
    Public CONST_URLPUBS As String = "https://telfdme.federation.example/Pubs_fdme/"
    Public CONST_URLLOGOS As String = "https://telfdme.federation.example/Logo_Comp/"
    Public CONST_URLFDMESITE As String = "https://media-fdm.federation.example/fdm/"
    Public CONST_BASECOURANTE As String = ""
    ''' <summary>
    ''' These are Unix-style absolute directory paths that end with "/", so a file name can be
    ''' concatenated directly.
    ''' </summary>
    Public CONST_REP_FORCEFDME As String = "/home/fdmeuser/ImportFDME/Forcefdme/"
    Public CONST_REP_EXPORTFDME As String = "/home/fdmeuser/ImportFDME/fdme/"
    Public CONST_REP_FDMEARCHIVE As String = "/home/fdmeuser/fdme/"
    Public CONST_REP_LOGERREUR As String = "/home/fdmeuser/Logerreur/"
    Public CONST_REP_PDFRV As String = "/home/pdfRV/"

    ''' <summary>
    ''' Entry 0 is an empty string, so looking up position 0 yields blank text. Valid indices run 0
    ''' to 15; for example, index 7 gives "Aucun", and index 16 or above throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Libelle_Arb_Grade() As String = {"", "Juge Arbitre National", "Juge Arbitre Territorial T1-T2  ex-REG", "Juge Arbitre Territorial T3 ex-DEPT", "Juge Arbitre Jeune Territorial T1", "Juge Arbitre Jeune Territorial T2", "Juge Arbitre Jeune Territorial T3",
        "Aucun", "En formation de Juge Arbitre National", "En formation de Juge Arbitre Régional", "En formation de Juge Arbitre Départemental", "En formation d'arbitre international", "Stagiaire", "Champ. De France", "Inter-Ligues", "Juge Arbitre Jeune Club"}

    ''' <summary>
    ''' Index 0 is empty and valid indices run 0 to 17; for example, index 5 gives "T1" and index 17
    ''' gives "Aucun".
    ''' </summary>
    Public Libelle_Arb_Groupe() As String = {"", "G1", "G2", "G3", "G4", "T1", "T2", "R3", "R4", "T3", "D2", "D3", "D4", "JAJT1", "JAJT2", "JAJT3", "JAJCLUB", "Aucun"}

    ''' <summary>
    ''' Five entries with an empty slot at 0, so indices 1 to 4 are the meaningful labels.
    ''' </summary>
    Public Libelle_Arb_Statut() As String = {"", "Actif", "En sommeil", "En attente d'activation", "En fin d'activité"}

    ''' <summary>
    ''' Assigning Nothing to a Date gives its default value (Date.MinValue), so a comparison with
    ''' Nothing tells whether a real date has been stored yet.
    ''' </summary>
    Public DATE_MYSQL As Date = Nothing
    Public DATE_MYSQL_CONNECT As Date = Nothing

    ''' <summary>
    ''' Integer code sets written in ascending order. Because they are plain arrays, membership is
    ''' tested by searching them, for example with Array.IndexOf or Contains.
    ''' </summary>
    Public Fonctions_TALREVIO() As Integer = {11, 12, 14, 15, 16, 17, 18, 21, 33, 34, 35, 36, 40, 41, 42, 100, 101, 102, 103}
    Public Fonctions_COMITE() As Integer = {1, 37}

    ''' <summary>
    ''' Shared flag, False at start, that any code can set and later read.
    ''' </summary>
    Public ForceFinTelech As Boolean = False

    ''' <summary>
    ''' Unlike the label tables above, this array has no empty slot at 0. Its 23 entries run from
    ''' index 0 ("Ventre ou Bas-Ventre") to index 22 ("Avant-Bras Gauche"), so a code used as an
    ''' index must be zero-based.
    ''' </summary>
    Public DES_BLESSURE() As String = {"Ventre ou Bas-Ventre", "Tête ou Cou", "Dos", "Epaule Droite", "Epaule Gauche", "Bras Droit", "Bras Gauche", "Coude Droit", "Coude Gauche",
                                       "Main-Poignet Droite", "Main-Poignet Gauche", "Genou Droit", "Genou Gauche", "Pied-Cheville Droit", "Pied-Cheville Gauche",
                                       "Jambe Droite", "Jambe Gauche", "Cuisse Droite", "Cuisse Gauche", "Hanche Droite", "Hanche Gauche", "Avant-Bras Droit", "Avant-Bras Gauche"}

    ''' <summary>
    ''' Opaque fixed strings kept in a fixed order. Inserting, removing or reordering entries
    ''' changes which value sits at each index.
    ''' </summary>
    Public tab_pw() As String =
        {"xyJoC0VQc2epItf+TOMXPtiUcOybW73uTDDvh3LpEDY=",
"o+IQj0BAVF2BrMryQSyVDsLfAS6/lJXdcYU3x1qiIkA=",
"IpUV5rBJcind9iSFNO8g9AIX19ydQaiRP9F+KdtoMgE=",
"7YDy9G98IXDVxaRfISkvsjzOTdZXeML5YOewi1ExgLM=",
"cv3KFrm1ZHsKVMjWcUQaf2YiUPlZAZqyfgao3AhwPZY=",
"u3Ml2pqh6ncHe5DJ3K54wojIjfqjrbS/LoAAE8rpsnQ=",
"q1cEMIwi05ZjjzdzAIESyaQaGGEzLqu1BlVX8WEabqQ=",
"kLE9wDbHiDIcwYd/pmCw+J6dbtJbokuhkxK2M2aB1yU=",
"eQZFlX6fEr+gIxVwSu9EsvfbjQ/Nsz+HdoW5GIWN930=",
"nG+LMuQqi3hEHR/A//KHep31vjF4QiNBXEeCUgdZeOA=",
"qIhsp/F2gUcQxp9dUEv8WtDKeziHfRgMNVGvaRkJfxM=",
"jwa2HJ90zDnlB0VScSoSnu1LnqR5j2x5+U5+HPF9Fo4=",
"hweW3uTvsLHCfQh+/AEhFSFBmG2ZhOItMqn1MOc7KZI=",
"GJhqLrgKIAPux8E2VRAffY8K1xwgr8zNacbJFeqVSMI=",
"E2xA+HYeRo09faLcq8XnEGH6CDeKf41K0O89/Q/AOTM=",
"RUntieIcODIyDLviicl3qbtSbOOc0EyDz5zP8CB6edY=",
"ceVJF4xvQZmBQV7SJOIbLlDTHoj/m+74oVhFKrvZ24U=",
"NiIqvpG8BcOT1CrMAGq5EfX3s5eZsj0xZYYGRBcx9Vw=",
"DuuHLQCz0B/wcHg2fjNftbewwP+rxxofXv7/aBW6fxY=",
"UJm3Sv2mQwd+LFDoBZDv3546Jyiih78BLua24d8d6z0=",
"z+gk6ZW2xxny+Bcl35gqrR6SlS+orikU8D4fKkfUqyI=",
"QPXpALZUzM8sMNUGOP9BZFACY8v6mzSi1xg1vfRw6JA=",
"1lFjw01ckZo/dU4Gd0PjmxO8pfzBD1/Zo/3zHnVLSlI=",
"IEbu4ijBWznm1/ycz8NkNGK+VJ66MiciHL9Gq5LnOmg=",
"5g+U6kK+e/neBMtX6wsmYd34mYovLhUw/0lGAWNlnSY=",
"5Jmt3ymND78Jze2hbO4vIGCWn42I4pxkbLjM/EemMZQ=",
"rUZOWqyjXmURAWLRVcYrdFz7IeXKBgSg228F4fMfh/w=",
"MXOCDiyDleAhAb4rb5jrSM7eXvaBJ9uVm3xKHp3XCVo=",
"YAxN6/+5hJJDdohJNYy910rCbuyxgY4dFvPn3lrCkCM=",
"d9x5Y+PPsxqW/86fTtlp+Pi5trCTpeVjlzF1uQQZgao=",
"B0mnKnGJPjP7+orlwl+66jnn8aSMQBARHMsWSfWg5kM=",
"xrYz2WYIsNMNjCFkVrptO/ibw5NCqL+2NF+dmdnATAA=",
"guXDLHQOl4KFUn5m8wh1i5GBSpPgQZmeovl6qm8GXdY=",
"4ZTiiE7UJnzkTNsCHz25c+8+DD8xP7Li4I6O/ld5EVw=",
"/zaDlAm1paMZxaHLs8rKXnjiQ+YiZTv0bPmYzseTNW4=",
"Gd/30b8Eu8Mz2aabA0fYok7SER6pqZefcY9lJCzKmXE=",
"8C4RH3RdXKIYsq/kAlm0Dqooyz9oplAGdQ9LGBeSHQ8=",
"oI5H6W4yiBV59OASL3e078w7klSL0vZdDlxKZsxl71A=",
"h09BSZaZgcR1b4mHp7yEYV3FN1xAoZoYaEGnnjb6xVU=",
"xibPVM7Y3XUf0ik/fdKDeJMZIAGKuptAsK2JjO2toTM=",
"DYvRtqOnxg1HAh9EL7VlZEpjtFlf76eQ1q+5tQEejEw=",
"4B/pnC0olGCmNXBF/0KBco9qs0ervX7QNezQRT915pg=",
"nviQg012+nYI6fwrpzEZZqsHoRqPnCTlRU/UttrDZHs=",
"KbK1jwLUPOtHdKzNafdtqKQFQ6cDOm3o9zsFiJ3R6Y4=",
"L7wr3PifxCXPQqXbgB/01vQDPf122c9wLi/kHzmpWEs=",
"+CziJntME1qX4H5ZgvH2cis6mKhQZFHXiAaUnheDv80=",
"fpOau/5UGajR+wGNNNRVfJKjCEr6PcGV5RakQvIwXTE=",
"AVQFsPjEPJlkEm3OxNynd8m3qa42dEEHoAxdpqfEQWY=",
"NP/yu2Mr1NTqynfCClc0UFRJdTPoTAwxnGR4esoQ/L0=",
"GG/6smD8eIgT59fEpRoT+IpQ5LLw2F9FwsaYua5eABM=",
"WIq+xGBWoPd0kLkegk3H+YMCC5AHyhwMdEy6XZjvcpk=",
"3y/MZRh/pz2FiSGTjOZBfcmh1mtxOWfWH6J66V2Qeo4=",
"/xFSi21pguFjCL1as0HfOHTbgiw2xfUp4TJi90Wdg2s=",
"pK2ycNnsY7TwL3PJnBLuF3We2dkx/YORm8eDd6Ve5xk=",
"LSIKz5gXEGnn6L7XSL6BWr+G9hoQQw5erG2a17o5rXM=",
"jsqo6MOPf0lXpOlNTR6WaKkiZ8PXKkZbHyKXh34KPwQ=",
"043Fv7YQ95Ks6miOzR3HLp7z2i+/ra0U86Pr9Ccr7Ow=",
"UVPw/WpSNGzx2Q1EcfOn/0XvmIdp/D4h2IfOvmfnDGI=",
"FW/O16Luf6KS4OtkuKVli7o5IXs20kcTQ6JBdGWZeXM=",
"92/CJZRF1yY8HBQXhMCjZstvuTQbhbNojflXg+6sbjA=",
"qQz1qUqnda7xhmslk8Y78cW6cvOM3MQmMOfeqwkFrlo=",
"ozcAs4VNxbrVuw3H7GMMo1QwCkGs19CIvKp13jzKyVw=",
"XpFkMYnsk1KBmXRRc3tow21C+FgisPbl9sGUz8TzHBU=",
"NzlVwE0ttkULJtxcKoVwTMJVvq6DeLb1WNITtPHyLhI=",
"WbC4MPauKJzqsHg62ambu3JCTCDpRKPDPn2uo3jQgpg=",
"E+XlFujD7nnfz7D3IdtYkOG18oCPgpqxlpdyq6geoD4=",
"B7WPrngLPE5pVRt6v3aR5I/Bt4lx/+SC3B0tcmbrJ2I=",
"Y0mm1IRDfFDv+K3srOBom+ipSjfLJOdgWGuQ1CXr89o=",
"+QJEc4OypMZwH8tECMOw1ZybqTOEWSZKh/OkZAZMb2E=",
"FbzHg6VKVTWxtr4pzvHTOcQebEG1smzutaHjh1ZRK70=",
"idEg8hFIhm6B7xIRcXUpMmY0oMXuw8XuVdY+6t0/Tik=",
"QpKGhmVdzS/ieWRI0FR2Re0CCdcZ66PfL1thYRreIyo=",
"sHmsnWWee0DJ8lY+iXSaNgm0se+hYLEnBlskPDwinzQ=",
"CHSZLX+YhduzfzeJA+OpTcjwCQVV8XA+Z7NoEypHNVo=",
"fDZ3fX2O6UVw0QZV3YSuS0UIP3g8Ee3FwHco1bmlJSc=",
"yCfDYOrtgG8/nAEstNd4jI5hLGzKe1DTHjJ3NQZKAec=",
"wKJIwCaSIJFoTkh+ZznR534DVskmcPb5urRPBHjUkoo=",
"yu2nsEKnxYbP4MxPFEP0UNl4lE5aMA6ToXa6kTLyEvA=",
"BEywH0eAlLo/iduje+bb8W5rvwc7SQGftaOKlSMDFS4=",
"yL9yMG+OWhNiNMf3nqvNBY3scjCE35DVQoMeXBBGBIE=",
"gtn91ieLmWEFUdRPnM2r38V1mPtMzNYYIggVFj+8728=",
"k/EEPOllNY7OFOascwzkgTm5QTzRLdYgAG8D51kwQTc=",
"X4YXVF2QO+gWiDM38wAWN/9bdGRIBFHBsSXWnK1dbI0=",
"Etm9/muRS7kvNJvYl4aP9fCn4t6EI1hKVY9s+sauU4w=",
"ewPrqVZZn542a5onSjwDccDiL2zhRGE+k8Zfcm0r3vI=",
"eCdKHpVDXsVurN/0IKzM7tWCOmN4IWitrJjdH+AKpq8=",
"bJ8Od3EXYFrlR9XUp18cniOBNydYgsD0WQel5DVUsZs=",
"Bi/SmI1aVp9Yng6M5edptATiwgfQD3Hm1ioNhuaZLKw=",
"7lmvpf+cRoT3Ma+f1zYOF0iVrWZ7F/BFydkT/VWeyxE=",
"V2i8Azsj60oRR3369MtIn65h1sQaHdtTWAtQxmH96+E=",
"gNS2dVKdXC8jmkagYtpuTW1deSgGyj/e41OQCwVgZyI=",
"Y/VLJpQrayivAC/M/rFs4fm8g/3qHHHLJlAa2G8SOfI=",
"XK6eMvqapODdCcBNM6BUiIvi66HCHtRpgWciG/VcmYc=",
"o9VrV6GVg6aGKU+ZGjxW5x2zNG9W3F1Mo9+zlqqCoaM=",
"E6/h7YU2q3JWVE1Kj1WdcL9RKqVwaqqJ4GMXr0JfYyw=",
"Nq+mZbn+oFB0k7SFjxTXtdFdgwpbH2HqXSNCs1kXCko=",
"AcZz7LSl/1ApfhMfmW6FjE7vlQMEhQIn+IXbfTe38To=",
"PhP1eQFlJss9LppB8xApyxrDLnHk5EsHmkZ5ZSJJ8QY=",
"N9QZo8YgxSc7wcuqBYxYZizjE66GfcL5whC4ueE+Dmc="}
    ''' <summary>
    ''' A second table of opaque strings in the same layout as the one above. The same rule applies:
    ''' changing the order shifts every later index.
    ''' </summary>
    Public tab_pw2() As String =
        {"r9+zbuyic0V9mPyV8YnmyYyXC3hYsi0QhPHzye7kuAc=",
"mZGGQcmsbsdN7l9dEDlOrQanFoPIIfw/IMOO8VXO57o=",
"GO2n/cYv/jzp+RfwPlREG8R/AaLTzfa83QWXE5LdCZk=",
"2w2/XGuK0+5EkTWYqfxxnyMxUYSTcVHpr0crdyMfAVs=",
"PDchFfVgHhg3gD3ZV/E+ME87ki9tZDv9F9T96l3gu4c=",
"Bv99htZIJOGdMSI/vp8CpzQAC+suxGOnm17SGCjVqcA=",
"I6maXagBN6e/jvLQvo0CQ3uRlTkzoHD8Lf6dJi/6o1M=",
"iIoL/4HMlLZ0+AKWNs7sdoes8e46XsJHUr6dS7FmYu0=",
"A8aA1/tu1MVzQG7bSx57hAnNatLn4VWVnyrV8EedlGg=",
"KL2w4QQP+Mne5JuLHKq1/8HtvJlQu+qLQoV32wQmYhw=",
"A6SmnsAIX2R3DbZt5LIAgrdLkI1CwJg53ajMrlB3Y7U=",
"hoMn1xTdc8T2Wp7Ejha9i+NLMOvYjCPUFqMwjM1VFy0=",
"QueOQvgV8sTg+XwGwdks1loUaq4FQnMp1y/XLYpG5U0=",
"oxCdo6w5+Jry+75wp6N5oDLXFxaSPCPkTBtoI/SKdDk=",
"Hvm38ZnypUzDEBR2sQXlo41pf1BNVexdNV85tbpyR5w=",
"E3nRgyKZ+z/08eaW0J5kWp5ygsQshxOYMQspSGhW8/M=",
"cjd3yRdszs3dSDYt+4IUdGODZ1Aw3MYMH+VBV/XR7nw=",
"m9juWiwyXKg9zMyi0SiUnSrlGHqF39ISTVaXuj2mfQQ=",
"fF2hk26OT1i9sy0lgO7FvSgqtXxBMwyBkG6vPSQVlh4=",
"7ijcC3ICKRv1H4teuw/SOlgEvlTthKMB96YTKZfWeQU=",
"ZQAAGoTLvFHDjke02+waHqy60mlsQbhYGfPj4cjXNRI=",
"KaL9D+wvdpvBrCb3IVEPrWb5DbvJ/nQ/XSr+7+bCYbs=",
"pDc8zVF5GPJQgNc+FlQi/rukKuJI99suVjqchcH2/7U=",
"WpEbaSL21S4NZ9mkg3REHeWFYbwhjQbheQdbnb1gc/M=",
"RWFr1A/h1D29iTvvv0+1pZ2d3CtBZ5hOaBC1swBbU3o=",
"OtUb+wwJ4y+xkVT/viHmxjWwVuLY4HFgmy11gUTJcT4=",
"OKkWC6UWX0iibKctT9wSmDFqkBcIpaRblr1t8Km4ybg=",
"cVasoZZIg6rCorHZXg0YQQkXSCb41sH/1AxNP3t1C4c=",
"3S1p/+qTEvaOH9jTJkYqQhSeoe2seldJ8dY8LDN947M=",
"ktVR5TipSfZS7zIX5H+1P6UfNXtOGUD4oQqPuhaVmB4=",
"ne/kidhaYMz7aLy5pxFOheuXitM7AKTVRlQ0oiL12j4=",
"t7pIoHQWxHKC9bUVje2QZ99VNm/QbXQbmftNIqA7L3U=",
"gPaiftH54UmF9rben7zuEEpwsyLF9eXHAb8W76rRl/Y=",
"psMwmVa1cozMpgY3H/mfbnN9I8sm2rfuPRLTRdYdIic=",
"MaU8zwvKFMXiX3NKA3iDqGT4Qa+POY35bXZWhiW1Q5I=",
"ABEAKNnEHL/tAAVha7Z8HVtzG/zssdcwo9BUK3p+pVw=",
"NysUgayHaUWeB6Se3Y58lwwHCfPICIt6tjRPhyPsPsY=",
"gnJqgqtShZ49MXHB5IgYHvI8c5uy+xmYEL+o8I1gAlE=",
"vtyh/UOf/Gd9lpltNqst7vm7UQXWfXf0GchxcSg/4YI=",
"BJLtLkZTHMm0zqBxzzCag1vQuqaFgRsiyUAYlraiEJk=",
"EqGXTSzcyrKAdbcjNpJIEpTWXpj2dQwOApBlLp82KZE=",
"9LBQqglSPn8JPrZx19LMJWpXnpYeF2scZ/TqNHZStmk=",
"nKxsgnfHtABVZKnyejmFJED0nX7Et37m2Fh66D9iaDM=",
"fOO0/4B9DthtryCzZ2w3s1lhh0xhzXsNQM4WZOKNEyE=",
"yPCzWpqntvM0Quf4AGCsQyhfynCmX55Jx0eBCGFWHbY=",
"Ec8Tt5TM+O4MYJCc1eqMlLg1OevbwJKvtf1Zb6eeCkk=",
"IArxQQW+9vH4wWtY23rufsv346hIYCyDpHRHO5wDFw8=",
"KB6ewllWOAuxetObzeH4WbFdJlWs+sO+SPAdA6CQfbI=",
"aEYhsS6WEl2F+MV5VW7ONxV5+9yW835AVle1WjB2O6c=",
"nW3y2Q12p7uNt8/4n9Kj7e3B4ODh82jaLywLKoEtPVU=",
"8G7erdxEx2wvuR6o0xtsPwxmEAc3/UTDCnf5Bonek2s=",
"QjXqAO0O2Ecx2D6E15ZGfhwPa1wDhvni81AkUfEnZ3U=",
"dZwhCBRbaPKTesld3gvqEMlwmZxxfRihbsNm67/P1fI=",
"ukaUi7Ts3EbUNz4lnzwWCspMX/WfjyfgUNTV9lH2C3w=",
"tbPWk57HM1a2MQvATdSiVTdGZZQSn1T60ikWG0zkwTs=",
"JzF2tfCUceFKhcJtAvpj9F9DC0cS7lG8fBlI7J71zms=",
"ShT2ldQq7hBsdaLIwnPT3BoY2EisqepGskO9osHOHYI=",
"tahdeaJdTnJDADGa5dP/BwCe4LcrbhPDU1R1AMk/x7Q=",
"xmi8osrFBWwZzX+HW+MsMiByQDMaiT+n9njyZRhvamQ=",
"CFxBaym+1X1hHdEGCnmajk3aqakXSwI2xDQnMTwb2sE=",
"CkCxM7++3D5l/UIklIuD4Vcgmih6ELZ/QOMT5KK7qNQ=",
"OIkMlI+C6nDneVOqSGCnA0jkU1c+x4Dgwkdi8a/Qs4M=",
"me3svwFX6XwiRGgubTWMyw9kah6TDkzumNQzv69TSuQ=",
"SbDwEZVRYOlFMF3L0IvEc6tOhVgv2YTvMY37nSYBWBk=",
"eKO27S84eVchbrFa+cusu3ylDEBVkXn9GW8icAu6iEU=",
"Z8sdpnKdGiO9v18hKoF5phGKLFjpBV79eDOR6fBxsAc=",
"FiY/1TSnN530/AF0gRcGPSB981Qbr9HqaxJFD8fbm7M=",
"+CeIV8QMQ0kbOoE6GBId2Yaks+LRvuA5tw2y0aF521A=",
"KrP3V5xznXI0fpziC3fR+ixLjMqKU2owg0PaF1jGWsQ=",
"JJBdEc+3OgKyQIyU1dhv35iZMJT4XDTJxj53sIi1U4Y=",
"mPAKzklVmvy/SheZR3n+hwbK55dEmNXUSUxUFmsV/Zw=",
"XOQq+V4Nr0a8XubWOf21QdXsRJg61jxoyQt+lU1HGwA=",
"Mbdzuz5fdzWFws/7MQRuGHNux/2Fp/YsJ4AjCfUmcAM=",
"dxRTzhnLt2+5DlC6aqez/e7vpEVraHIeXq8Kpw9Kvl0=",
"cWMBwiBImALrYk0uDXGVC/JM9mSL5ZdBKNzHnieXgk0=",
"PEkjZ1t5LyI/bKQ/SRIsWb0/loUTihI4kJBiaf+EFG0=",
"rWyyzzNGNSwTEd4b+B3FnlyNc14l/ovt3U3TRDnaFIU=",
"TwICxBAhKww5uCXmu8qfoULPm6BRaeb1QzTqQTDqjpE=",
"RISU5BkSHnaiExnbUDAgrCchKbMoJ6wFJ1Q18xiN1ck=",
"1k9Ar360Upze5ZPpiX5Oc8P0h2EkJe9UV7GA8tbxjBE=",
"JdxKXEtO/pyMzRUD25+GjQGFiRoHNCTSKPz+UMBarVM=",
"KyVRLtk3d1f+Vp+89E4Aq01+adStq0B92014Vnq9OLs=",
"kfHDI/kAocFNuXtxzY28MvEVCqwL260iO3332F9/LSc=",
"oi3ia0S5tDiaHgGxZmqHtvLVXnDg+yUyy6OFKzl0nu8=",
"oMF35/8UOktw0naa7pgvP4WVK/e/7m7fwb18DBpctCk=",
"l5yhsRYmpbcPjosEaHCvZUBnOxdh8kXlfSQoK1spDns=",
"Idyz+Bh/osdqEjml0tEz3Bt/msYT6oPrCEjI1gbf22g=",
"iVy+Cg7BYYvGflSeOrOGBP4pXJrLpVhXEerKWlnUjFw=",
"kS1r7i8UpI9k+LV98OKmmL6Q13fNmGS9c71W5SaegZw=",
"DSNEvrM8ulCPl8MQtvyPW1d538HC9/0pV/Z61j+w1U8=",
"9/sIp2Y5cPCJoAWPrORrFSLFr0zWI6LHgF11iDSH6R4=",
"FVT6fqk21SfQd1gX6WJTvTPkk9IBmHu3xjkDaPQ7TOQ=",
"9WabHTD4zUg3VnJcdZc6n/o0GQCiQjsHxfAOSk/gWWY=",
"b1K6ONUe2IDJejRSdZHcRWlGHA+eZLz+8OGGJ89MwBg=",
"/hzjhCSGCmxqmQ8+AQtgy86VOb8zGGsElcVqXOgFbDI=",
"lEm4gI63/FXufRm2H5Q9FBgsgAQ2pO+SiQGj7L6H6kk=",
"HMuycwUfSqAx71G1O6FY3uu/V2v2dh1lDzAsnZjcbYY=",
"BhHuUUbcQygnZWvF5Ah6A+A0bp269YYn6EImWtXyXzA=",
"sXaAfsBywhu0mVPDgSGp6pbF3KbrsjASexS+qgUgpWg="}


    ''' <summary>
    ''' Each of these three is a one-element array, so only index 0 is valid. The last two hold the
    ''' identical string.
    ''' </summary>
    Public tab_pwnas() As String = {"YUs0Q8LorWDHKz4MTrlRD3AREpiHVeJn5wk5ZizRIgA="}
    Public tab_pw69() As String = {"AWqD3BlbEdSS3VG8xJtkg4wqyL997W2mpCDtqrvOtkM="}
    Public tab_pwpdf() As String = {"AWqD3BlbEdSS3VG8xJtkg4wqyL997W2mpCDtqrvOtkM="}

    ''' <summary>
    ''' Takes the value of CONST_URLTELECH when the module initializes, which works only because
    ''' that field is declared earlier. Reassigning CONST_URLTELECH afterwards does not change this
    ''' field.
    ''' </summary>
    Public urltelech As String = CONST_URLTELECH

    ''' <summary>
    ''' Index 0 is "Mixte", 1 is "Masculin" and 2 is "Féminin"; any other index throws.
    ''' </summary>
    Public STR_SEXE() As String = {"Mixte", "Masculin", "Féminin"}
    ''' <summary>
    ''' Index 0 is "National", 1 is "Régional" and 2 is "Départemental".
    ''' </summary>
    Public STR_NIV_CHAMP() As String = {"National", "Régional", "Départemental"}

    ''' <summary>
    ''' Every code in QualiteJoueur also appears in Qualiteloisir, and every code in Qualiteloisir
    ''' also appears in Qualitedirigeant. Each list is therefore a subset of the next one.
    ''' </summary>
    Public QualiteJoueur() As Integer = {4, 5, 9, 10, 11, 12, 13, 14, 15, 20, 21, 22, 35, 1057, 1058, 1059, 1063, 1065, 1066, 1067, 1068, 1069, 1070, 1071}
    Public Qualiteloisir() As Integer = {4, 5, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 20, 21, 22, 23, 29, 31, 32, 35,
                                         1057, 1058, 1059, 1060, 1061, 1063, 1065, 1066, 1067, 1068, 1069, 1070, 1071, 1072}
    Public Qualitedirigeant() As Integer = {2, 3, 4, 5, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 19, 20, 21, 22, 23, 29, 31, 32, 34, 35, 53, 54, 55, 56,
                                            1057, 1058, 1059, 1060, 1061, 1063, 1065, 1066, 1067, 1068, 1069, 1070, 1071, 1072}


    Public VersionBase As New System.Version("1.0.0.0")

    ''' <summary>
    ''' Each code appears next to its negation (1 and -1, 2 and -2, and so on); the values 7, 8 and
    ''' 10 to 12 are absent.
    ''' </summary>
    Public ActionJoueur() As Integer = {1, -1, 2, -2, 3, -3, 4, -4, 5, -5, 6, -6, 9, -9, 13, -13, 14, -14, 15, -15,
                16, -16, 17, -17, 18, -18, 19, -19, 20, -20, 21, -21, 22, -22}


    ''' <summary>
    ''' A single DataG instance is created at module initialization and shared by every caller, so
    ''' changes made through one reference are seen everywhere.
    ''' </summary>
    Public Data As New selrivan.DataG

    Public LIC_ID_MIN As Integer = 0

    Public CONST_TYPE_BEACH As Integer = 1019

    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so Length and For Each work before anything is
    ''' added, with no null check needed.
    ''' </summary>
    Public ListeBases() As selrivan.DetFich = {}

    ''' <summary>
    ''' In VB, (50) is the upper bound, so the array has 51 slots, 0 to 50. IndexTemps starts at 0,
    ''' and writing at an index above 50 throws IndexOutOfRangeException.
    ''' </summary>
    Public listeTemps(50) As Long
    Public IndexTemps As Integer = 0

    ''' <summary>
    ''' These two fields have no As clause, so with Option Strict Off they are Object-typed and are
    ''' converted late when used as strings.
    ''' </summary>
    Public NomUserDb = "XWWCD56RT_YT"
    Public PassUserDb = "<DB_PASSWORD>"
    ''' <summary>
    ''' Empty until assigned at run time.
    ''' </summary>
    Public MD5Password As String = ""
    ''' <summary>
    ''' Created without a connection string and not open. ConnectionString must be set and Open
    ''' called before any command runs on it.
    ''' </summary>
    Public connex As New OleDb.OleDbConnection()

    ''' <summary>
    ''' A separate connection object, so opening, closing or changing it does not affect connex.
    ''' </summary>
    Public connexPhoto As New OleDb.OleDbConnection()

    ''' <summary>
    ''' An empty Object array. Because Option Strict is Off, members of its elements are resolved
    ''' through late binding at run time.
    ''' </summary>
    Public Formfeuille() As Object = {}

    ''' <summary>
    ''' Nothing until a Form_Anomalie is assigned, so callers must test for Nothing before using it.
    ''' </summary>
    Public FormVisuUpload As Form_Anomalie = Nothing

End Module
