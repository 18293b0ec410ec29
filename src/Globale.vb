''' <summary>
''' Holds the shared command keywords, parameter keys and display labels, a shared time value, an
''' array of header text lines, and helpers that pad strings to a length and run a program hidden
''' while waiting for it. Every command keyword starts with "&gt;" and ends with a space, and every
''' parameter key ends with "=".
''' </summary>
Module Globale

    Public Const cdeAnimation = ">Animation "
    Public Const cdeWrite = ">Write "
    Public Const cdeSetColor = ">SetColor "
    Public Const cdeClock = ">Clock "
    Public Const cdeTemperature = ">Temperature "
    Public Const cdeScrollingV = ">Vertical "
    Public Const cdeScrollingH = ">Horizontal "
    Public Const cdeBackup = ">Backup "
    Public Const cdeBrightness = ">Brightness "

    ''' <summary>
    ''' Keys end with "=" so the value follows with no space, as the header rules require.
    ''' </summary>
    Public Const paramTemps = "temps="
    Public Const paramFileName = "FileName="
    Public Const paramR = "R="
    Public Const paramG = "G="
    Public Const paramB = "B="
    Public Const paramHeight = "height="
    Public Const paramWidth = "width="
    Public Const paramSpeed = "Speed="
    Public Const paramRepeat = "Repeat="
    Public Const paramW_L1 = "L1="
    Public Const paramW_L2 = "L2="
    Public Const paramW_L3 = "L3="
    Public Const paramW_L4 = "L4="
    Public Const paramBrightness = "Lux="
    Public Const paramUp = "Up="
    Public Const paramLeft = "Left="

    ''' <summary>
    ''' These are nine labels, matching the nine command keywords above in count and order.
    ''' </summary>
    Public Const lblnodeAnimation = "Animation"
    Public Const lblnodeTexte = "Texte"
    Public Const lblnodeCouleur = "Couleur"
    Public Const lblnodeHorloge = "Horloge"
    Public Const lblnodeTemperature = "Température"
    Public Const lblnodeScrollingV = "Scrolling Vertical"
    Public Const lblnodeScrollingH = "Scrolling Horizontal"
    Public Const lblnodePile = "Pile"
    Public Const lblnodeLuminosité = "Luminosité"

    Public HeureParam As DateTime
    Public InfoEnTete() = New Object() {"// Règles:", " ", "// Les noms de fichiers doivent contenir 8 caractères maximum et finir par .BIN", "// Ne pas mettre d'espace après un signe égal", "// Finir le fichier par un dièze", "// Ne pas placer de signe égal, dièze, et "" plus grand que""  (>) n'importe où", " ", "// Amusez vous bien !!", " ", "// Studio Exemple - Equipe  2017", " ", " "}

    Function AjoutCaractereDebut(ByVal chaine As String, ByVal Caractére As String, ByVal Longueur As Integer) As String
        Dim index As Integer

        ' The loop adds one Caractére per missing character, so "7", "0", 3 gives "007". If chaine
        ' is already Longueur or longer, the loop runs zero times and nothing is cut.
        For index = 1 To Longueur - Len(chaine)
            chaine = Caractére + chaine
        Next
        Return chaine
    End Function

    Function AjoutCaractereFin(ByVal chaine As String, ByVal Caractére As String, ByVal Longueur As Integer) As String
        Dim index As Integer

        ' This pads on the right instead, so "AB", " ", 4 gives "AB  ".
        For index = 1 To Longueur - Len(chaine)
            chaine = chaine + Caractére
        Next
        Return chaine
    End Function

    Function WaitForEnd(ByVal Fichier As String)
        Dim WShell As Object

        WShell = CreateObject("wscript.shell")
        ' Window style 0 hides the program, and True blocks until it ends, so Run returns the
        ' program's exit code.
        Return WShell.Run(Fichier, 0, True)
    End Function

End Module
