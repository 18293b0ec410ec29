' Holds the program's shared vocabulary: command prefixes and parameter keys for script text,
' tree-node labels, section markers, warning and info texts, and the character codes of a font
' table. It also holds mutable state that forms read and write, such as the chosen clock time, the
' settings objects and the last folder used by each kind of dialog. The helper functions stand
' alone and need no particular call order. Two of them pad a string to a length, one runs a
' program and waits for it, one tells files from folders, and one formats a count of seconds as a
' clock string. Public fields get their defaults when the module is first used, so a form sees the
' same values until another form changes them.
Imports System.IO

Module Globals

    '------------------------------------------------------------------------------------
    'Constantes :
    Public Const cdeAnimation As String = ">Animation "
    ''' <summary>
    ''' Each command prefix begins with "&gt;" and ends in one space, so parameters appended to it
    ''' start as a separate word.
    ''' </summary>
    Public Const cdeWrite As String = ">Write "
    Public Const cdeSetColor As String = ">SetColor "
    Public Const cdeClock As String = ">Clock "
    Public Const cdeTemperature As String = ">Temperature "
    Public Const cdeScrollingV As String = ">Vertical "
    Public Const cdeScrollingH As String = ">Horizontal "
    Public Const cdeBackup As String = ">BackupCell "
    Public Const cdeBrightness As String = ">Brightness "
    Public Const cdeScore As String = ">Score "
    Public Const cdeImage As String = ">Image "
    Public Const cdeRGBclock As String = ">RGBClock "
    Public Const cdeRGBdate As String = ">RGBDate "
    Public Const cdeLoadFont As String = ">LoadFont "

    ''' <summary>
    ''' Every parameter key ends in "=" so its value follows with no gap; the header text below asks
    ''' users not to put a space after an equal sign.
    ''' </summary>
    Public Const paramTemps As String = "temps="
    Public Const paramFileName As String = "FileName="
    Public Const paramR As String = "R="
    Public Const paramG As String = "G="
    Public Const paramB As String = "B="
    Public Const paramHeight As String = "height="
    Public Const paramWidth As String = "width="
    Public Const paramSpeed As String = "Speed="
    Public Const paramRepeat As String = "Repeat="
    Public Const paramW_L1 As String = "L1=        "
    Public Const paramW_L2 As String = "L2="
    Public Const paramW_L3 As String = "L3="
    Public Const paramW_L4 As String = "L4="
    Public Const paramBrightness As String = "Lux="
    Public Const paramUp As String = "Up="
    Public Const paramLeft As String = "Left="

    ''' <summary>
    ''' There are sixteen labels: fourteen correspond by name to the fourteen command prefixes
    ''' above, and the first two name the startup and main sections, matching the two section
    ''' markers below.
    ''' </summary>
    Public Const lblNodeDemarrage As String = "Demarrage"
    Public Const lblNodePrincipal As String = "Principal"
    Public Const lblnodeAnimation As String = "Animation"
    Public Const lblnodeTexte As String = "Texte"
    Public Const lblnodeCouleur As String = "Couleur"
    Public Const lblnodeHorloge As String = "Horloge"
    Public Const lblnodeTemperature As String = "Température"
    Public Const lblnodeScrollingV As String = "Scrolling Vertical"
    Public Const lblnodeScrollingH As String = "Scrolling Horizontal"
    Public Const lblnodePile As String = "Pile"
    Public Const lblnodeLuminosité As String = "Luminosité"
    Public Const lblnodeScore As String = "Score"
    Public Const lblNodeImage As String = "Image"
    Public Const lblNodeRGBclock As String = "Heure Bitmap"
    Public Const lblNodeRGBdate As String = "Date Bitmap"
    Public Const lblNodeFont As String = "Font"

    ''' <summary>
    ''' Marker lines begin with "//", the same comment style as the header lines in InfoEnTete.
    ''' </summary>
    Public Const BaliseDemarrage As String = "//demarrage"
    Public Const BalisePrincipal As String = "//principal"
    Public Const BaliseVersionHORLODELSC As String = "//HORLODELSC V1.3"


    ''' <summary>
    ''' Both warnings break onto a second line with vbCr; the four info texts below only state the
    ''' limits, and nothing in this module enforces them.
    ''' </summary>
    Public Const lblWarnScrollV As String = "!!ATTENTION!! l'image doit faire " & vbCr & "impérativement 128px de largeur"
    Public Const lblWarnScrollH As String = "!!ATTENTION!! l'image doit faire " & vbCr & "impérativement 32px de hauteur"
    Public Const lblInfoScrollV As String = "320px max"
    Public Const lblInfoScrollH As String = "1280px max"
    Public Const lblInfoRepeat As String = "99 fois max"
    Public Const lblInfoTemps As String = "999 secondes max"

    'Constante de la police de caractère : 
    Public Const police_Espace As Integer = Asc(" ")
    ''' <summary>
    ''' The font constants run one per character, in order, over the printable ASCII range from
    ''' space (32) to tilde (126), 95 values in all; police_0 is 48 and police_A_MAJ is 65, so a
    ''' glyph table can be indexed by these codes.
    ''' </summary>
    Public Const police_PointExclamation As Integer = Asc("!")
    ''' <summary>
    ''' Chr(34) is the double quote, so this is 34; written as a literal it would need doubling
    ''' inside the quotes.
    ''' </summary>
    Public Const police_Guillemet As Integer = Asc(Chr(34)) '""""
    Public Const police_Diese As Integer = Asc("#")
    Public Const police_Dollar As Integer = Asc("$")
    Public Const police_pourcent As Integer = Asc("%")
    Public Const police_ET As Integer = Asc("&")
    Public Const police_Apostrophe As Integer = Asc("'")
    Public Const police_Parentese_ouverte As Integer = Asc("(")
    Public Const police_Parentese_fermée As Integer = Asc(")")
    Public Const police_Etoile As Integer = Asc("*")
    Public Const police_Plus As Integer = Asc("+")
    Public Const police_virgule As Integer = Asc(",")
    Public Const police_tiret As Integer = Asc("-")
    Public Const police_point As Integer = Asc(".")
    Public Const police_slash As Integer = Asc("/")
    Public Const police_0 As Integer = Asc("0")
    Public Const police_1 As Integer = Asc("1")
    Public Const police_2 As Integer = Asc("2")
    Public Const police_3 As Integer = Asc("3")
    Public Const police_4 As Integer = Asc("4")
    Public Const police_5 As Integer = Asc("5")
    Public Const police_6 As Integer = Asc("6")
    Public Const police_7 As Integer = Asc("7")
    Public Const police_8 As Integer = Asc("8")
    Public Const police_9 As Integer = Asc("9")
    Public Const police_deuxpoints As Integer = Asc(":")
    Public Const police_pointvirgule As Integer = Asc(";")
    Public Const police_inferieur As Integer = Asc("<")
    Public Const police_egal As Integer = Asc("=")
    Public Const police_superieur As Integer = Asc(">")
    Public Const police_PointInterrogation As Integer = Asc("?")
    Public Const police_Arrobase As Integer = Asc("@")
    Public Const police_A_MAJ As Integer = Asc("A")
    Public Const police_B_MAJ As Integer = Asc("B")
    Public Const police_C_MAJ As Integer = Asc("C")
    Public Const police_D_MAJ As Integer = Asc("D")
    Public Const police_E_MAJ As Integer = Asc("E")
    Public Const police_F_MAJ As Integer = Asc("F")
    Public Const police_G_MAJ As Integer = Asc("G")
    Public Const police_H_MAJ As Integer = Asc("H")
    Public Const police_I_MAJ As Integer = Asc("I")
    Public Const police_J_MAJ As Integer = Asc("J")
    Public Const police_K_MAJ As Integer = Asc("K")
    Public Const police_L_MAJ As Integer = Asc("L")
    Public Const police_M_MAJ As Integer = Asc("M")
    Public Const police_N_MAJ As Integer = Asc("N")
    Public Const police_O_MAJ As Integer = Asc("O")
    Public Const police_P_MAJ As Integer = Asc("P")
    Public Const police_Q_MAJ As Integer = Asc("Q")
    Public Const police_R_MAJ As Integer = Asc("R")
    Public Const police_S_MAJ As Integer = Asc("S")
    Public Const police_T_MAJ As Integer = Asc("T")
    Public Const police_U_MAJ As Integer = Asc("U")
    Public Const police_V_MAJ As Integer = Asc("V")
    Public Const police_W_MAJ As Integer = Asc("W")
    Public Const police_X_MAJ As Integer = Asc("X")
    Public Const police_Y_MAJ As Integer = Asc("Y")
    Public Const police_Z_MAJ As Integer = Asc("Z")
    Public Const police_Crochet_Ouvert As Integer = Asc("[")
    ''' <summary>
    ''' Chr(92) is the backslash, so this is 92.
    ''' </summary>
    Public Const police_AntiSlash As Integer = Asc(Chr(92)) '"\"
    Public Const police_Crochet_Fermé As Integer = Asc("]")
    Public Const police_Circonflexe As Integer = Asc("^")
    Public Const police_Underscore As Integer = Asc("_")
    Public Const police_AccentGrave As Integer = Asc("`")
    Public Const police_a As Integer = Asc("a")
    Public Const police_b As Integer = Asc("b")
    Public Const police_c As Integer = Asc("c")
    Public Const police_d As Integer = Asc("d")
    Public Const police_e As Integer = Asc("e")
    Public Const police_f As Integer = Asc("f")
    Public Const police_g As Integer = Asc("g")
    Public Const police_h As Integer = Asc("h")
    Public Const police_i As Integer = Asc("i")
    Public Const police_j As Integer = Asc("j")
    Public Const police_k As Integer = Asc("k")
    Public Const police_l As Integer = Asc("l")
    Public Const police_m As Integer = Asc("m")
    Public Const police_n As Integer = Asc("n")
    Public Const police_o As Integer = Asc("o")
    Public Const police_p As Integer = Asc("p")
    Public Const police_q As Integer = Asc("q")
    Public Const police_r As Integer = Asc("r")
    Public Const police_s As Integer = Asc("s")
    Public Const police_t As Integer = Asc("t")
    Public Const police_u As Integer = Asc("u")
    Public Const police_v As Integer = Asc("v")
    Public Const police_w As Integer = Asc("w")
    Public Const police_x As Integer = Asc("x")
    Public Const police_y As Integer = Asc("y")
    Public Const police_z As Integer = Asc("z")
    Public Const police_Accolade_Ouverte As Integer = Asc("{")
    Public Const police_Barre_Verticale As Integer = Asc("|")
    Public Const police_Accolade_fermée As Integer = Asc("}")
    Public Const police_Tilde As Integer = Asc("~")

    '------------------------------------------------------------------------------------
    'Variables :

    Public HeureParam As Date

    ''' <summary>
    ''' These are header lines in the "//" comment style. Their rules forbid equal, hash and
    ''' greater-than signs in free text because "&gt;" starts every command prefix and "=" ends
    ''' every parameter key above. They also ask that a file end with a hash and that file names
    ''' have at most eight characters and end in .BIN.
    ''' </summary>
    Public InfoEnTete() = {"// HORLODELSC V1.3", _
                           "// Règles:", _
                           " ", _
                           "// Les noms de fichiers doivent contenir 8 caractères maximum et finir par .BIN", _
                           "// Ne pas mettre d'espace après un signe égal", _
                           "// Finir le fichier par un dièze", _
                           "// Ne pas placer de signe égal, dièze, et "" plus grand que"" n'importe où", _
                           " ", _
                           "// Amusez vous bien !!", _
                           " ", _
                           "// Jean Dupont - Marc Leroy  2017", _
                           " ", _
                           " "}

    ''' <summary>
    ''' vbCr ends each line, and two in a row leave a blank line.
    ''' </summary>
    Public TexteInfoConvertisseur As String = "Peut être utilisés :" & vbCr & _
        vbCr & _
        "1 - Un gif animé" & vbCr & _
        vbCr & _
        "2 - Une image fixe pour les scrollings" & vbCr & _
        "    Formats accéptés : JPG,BMP,PNG,GIF" & vbCr & _
        vbCr & _
        "3 - Un dossier avec l'animation déjà décomposée en images." & vbCr & _
        "    Les images doivent être en PNG et respecter un certain nommage." & vbCr & _
        "    La fin du nom doit comporter un tiret bas (""_"") et posséder sa " & vbCr & _
        "    numérotation dans la série." & vbCr & _
        "    Exemple:  Sonic_001.png, Sonic_002.png, Sonic_003.png ..." & vbCr & _
        vbCr & _
        "4 - Un dossier contenant des fichiers ""BIN"" lisibles par HORLODEL" & vbCr & _
        "       Le nommage doit respecter la consigne du point 3 : " & vbCr & _
        "       Mario_001.bin, Mario_002.bin,Mario_003.bin ..."

    'Pour mémoriser le dernier chemin utilisé :
    Public DerCheminExport As String = "c:\"
    ''' <summary>
    ''' Each kind of dialog keeps its own last-used folder, and each starts at the root of drive C,
    ''' so the first dialog of each kind opens somewhere valid.
    ''' </summary>
    Public DerCheminFichier As String = "c:\"
    Public DerCheminAnim As String = "c:\"
    Public DerCheminImage As String = "c:\"
    Public DerCheminScroll As String = "c:\"
    Public DerCheminFont As String = "c:\"
    Public DerCheminConvSortie As String = "c:\"
    Public DerCheminConvFichier As String = "c:\"
    Public DerCheminScript As String = "c:\"

    ''' <summary>
    ''' This has no default value, so it stays Nothing until code elsewhere assigns a path.
    ''' </summary>
    Public SettingFileName As String
    ''' <summary>
    ''' One Settings and one SettingsManager instance are created when the module is first used, and
    ''' every form shares them through this module.
    ''' </summary>
    Public Settings As New Settings()
    Public sm As New SettingsManager()

    ''' <summary>
    ''' Each suffix starts with a backslash so it can be appended to a folder path with no trailing
    ''' separator; chsdFont is only the backslash, so appending it points at the folder itself.
    ''' </summary>
    Public Const chsdAnim As String = "\Anim"
    Public Const chsdImage As String = "\Image"
    Public Const chsdScrolling As String = "\Scroll"
    Public Const chsdFont As String = "\"

    '------------------------------------------------------------------------------------
    ' Pour les dossiers SD
    Public Structure TagNoeud
        ''' <summary>
        ''' This pairs a command prefix with an SD folder path. As a Structure it is copied on
        ''' assignment, so changing a copy leaves the original unchanged.
        ''' </summary>
        Public CdeHorlodel As String
        Public CheminDossierSD As String
    End Structure


    '------------------------------------------------------------------------------------
    Public Function AjoutCaractereDebut(ByVal chaine As String, _
                               ByVal Caractére As String, _
                               ByVal Longueur As Integer) As String

        ' Left-pads by prepending Caractére once per missing character: "7" with "0" to length 3
        ' gives "007". If chaine is already that long or longer, the count is zero or negative,
        ' the loop does not run, and the string returns unchanged, never cut. Nothing counts as
        ' length 0. A multi-character Caractére is prepended whole each pass, so the result can
        ' exceed Longueur.
        Dim nLongueurNecessaire As Integer
        Dim Index As Integer

        nLongueurNecessaire = Longueur - Len(chaine)
        For Index = 1 To nLongueurNecessaire
            chaine = Caractére & chaine
        Next

        ' Renvois la chaine final :
        AjoutCaractereDebut = chaine

    End Function

    ''' <summary>
    ''' This mirrors AjoutCaractereDebut but appends, padding on the right: "AB" with " " to length
    ''' 4 gives "AB  ", and longer input also comes back unchanged.
    ''' </summary>
    Public Function AjoutCaractereFin(ByVal chaine As String, _
                               ByVal Caractére As String, _
                               ByVal Longueur As Integer) As String

        Dim nLongueurNecessaire As Integer
        Dim Index As Integer

        nLongueurNecessaire = Longueur - Len(chaine)
        For Index = 1 To nLongueurNecessaire
            chaine = chaine & Caractére
        Next

        ' Renvois la chaine final :
        AjoutCaractereFin = chaine

    End Function

    ''' <summary>
    ''' Runs the command line in Fichier through the Windows Script Host shell with a hidden window
    ''' (0) and waits (True) until it exits, returning its exit code. The call is late-bound through
    ''' Object and blocks the calling thread, so a form that calls it stops responding until the
    ''' program ends.
    ''' </summary>
    Public Function WaitForEnd(ByVal Fichier As String)
        Dim wsc As Object
        wsc = CreateObject("wscript.shell")
        WaitForEnd = wsc.Run(Fichier, 0, True)
    End Function


    ''' <summary>
    ''' Only the Directory bit is tested. Folders give False, and anything else gives True,
    ''' including entries with other attribute bits such as hidden or read-only.
    ''' </summary>
    Public Function IsFichier(ByVal fsi As FileSystemInfo) As Boolean

        If (fsi.Attributes And FileAttributes.Directory) = FileAttributes.Directory Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Function SecondeEnHeure(Seconde As Long) As String
        'Convertie des secondes en Heure / Minutes / Secondes
        Dim Heure, Minute, Reste, Les_Seconde As Long
        Dim Mheure, Mminute, Mles_Seconde As String
        ' Int truncates the quotient before the remainder is taken, so 3725 gives 1 hour, a
        ' remainder of 125, then 2 minutes and 5 seconds.
        Heure = Int(Seconde / 3600)
        Reste = Seconde - Heure * 3600
        Minute = Int(Reste / 60)
        Les_Seconde = Reste - Minute * 60
        ' Parts below 10 get a leading "0". Str puts a leading space before a non-negative number,
        ' which Trim removes, so 5 becomes "05" and not "0 5".
        If Les_Seconde < 10 Then
            Mles_Seconde = "0" & Trim(Str(Les_Seconde))
        Else
            Mles_Seconde = Trim(Str(Les_Seconde))
        End If
        If Minute < 10 Then
            Mminute = "0" & Trim(Str(Minute))
        Else
            Mminute = Trim(Str(Minute))
        End If
        If Heure < 10 Then
            Mheure = "0" & Trim(Str(Heure))
        Else
            Mheure = Trim(Str(Heure))
        End If
        ' Returns minutes and seconds of the remainder, each as two digits: 125 gives "02:05".
        ' From one hour on, the hours come first: 7322 gives "02:02:02".
        SecondeEnHeure = Mminute + ":" + Mles_Seconde
        ' Hours are not capped or wrapped: 360000 seconds gives "100:00:00".
        If Heure > 0 Then SecondeEnHeure = Mheure + ":" + SecondeEnHeure
    End Function

End Module
