Imports System
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' Classe qui contient les chemins de répertoires par défaut
''' </summary>
<ClassInterfaceAttribute(ClassInterfaceType.None)> _
<Guid("6EAC0114-F315-4CBB-8321-BCFB38A9F84D")> _
Public Class Chemins

#Region "COM Members"
    ''' <summary>
    ''' These constants must match the Guid attribute above the class; changing either breaks COM
    ''' clients already registered against them.
    ''' </summary>
    Public Const ClassId As String = "6EAC0114-F315-4CBB-8321-BCFB38A9F84D"
    Public Const InterfaceId As String = "F111DA82-C3D0-4481-A994-C254B209F228"
    Public Const EventsId As String = "EBFCD422-0A76-45F8-9813-77435949918B"
#End Region
    ''' <summary>
    ''' Every path starts as "C:\" and keeps it after Load when its element is missing from the XML.
    ''' </summary>
    Private _CheminFichier As String = "C:\"
    ''' <summary>
    ''' Chemin par défaut des fichiers .CFM 
    ''' </summary>
    Public Property CheminFichier() As String
        Get
            Return _CheminFichier
        End Get
        Set(ByVal Value As String)
            _CheminFichier = Value
        End Set
    End Property
    Private _CheminExport As String = "C:\"
    ''' <summary>
    ''' Chemin par défaut des fichiers Excel 
    ''' </summary>
    Public Property CheminExport() As String
        Get
            Return _CheminExport
        End Get
        Set(ByVal Value As String)
            _CheminExport = Value
        End Set
    End Property

    Private _CheminAnim As String = "C:\"
    ''' <summary>
    ''' Chemin par défaut des images animés pour le corps
    ''' </summary>
    Public Property CheminAnim() As String
        Get
            Return _CheminAnim
        End Get
        Set(ByVal Value As String)
            _CheminAnim = Value
        End Set
    End Property
    Private _CheminImage As String = "C:\"
    ''' <summary>
    ''' Chemin par défaut des images de fond 
    ''' </summary>
    Public Property CheminImage() As String
        Get
            Return _CheminImage
        End Get
        Set(ByVal Value As String)
            _CheminImage = Value
        End Set
    End Property
    Private _CheminScroll As String = "C:\"
    ''' <summary>
    ''' Chemin par défaut des texte défilants 
    ''' </summary>
    Public Property CheminScroll() As String
        Get
            Return _CheminScroll
        End Get
        Set(ByVal Value As String)
            _CheminScroll = Value
        End Set
    End Property
    Private _CheminFont As String = "C:\"
    ''' <summary>
    ''' Chemin par défaut des dossiers de fonte 
    ''' </summary>
    Public Property CheminFont() As String
        Get
            Return _CheminFont
        End Get
        Set(ByVal Value As String)
            _CheminFont = Value
        End Set
    End Property
    Private _CheminConvFichier As String = "C:\"
    ''' <summary>
    ''' Chemin par défaut des fichiers pour la conversion 
    ''' </summary>
    Public Property CheminConvFichier() As String
        Get
            Return _CheminConvFichier
        End Get
        Set(ByVal Value As String)
            _CheminConvFichier = Value
        End Set
    End Property
    Private _CheminConvSortie As String = "C:\"
    ''' <summary>
    ''' Chemin par défaut des fichiers de sortie après la conversion 
    ''' </summary>
    Public Property CheminConvSortie() As String
        Get
            Return _CheminConvSortie
        End Get
        Set(ByVal Value As String)
            _CheminConvSortie = Value
        End Set
    End Property
    Private _CheminScript As String = "C:\"
    ''' <summary>
    ''' Chemin par défaut des fichiers script 
    ''' </summary>
    Public Property CheminScript() As String
        Get
            Return _CheminScript
        End Get
        Set(ByVal Value As String)
            _CheminScript = Value
        End Set
    End Property
End Class

<ClassInterfaceAttribute(ClassInterfaceType.None)> _
<Guid("BFE852CB-EC87-4B67-AD4A-213D8A25C50F")> _
Public Class Settings

#Region "COM Members"
    ''' <summary>
    ''' Must stay equal to the Guid attribute on this class for the same COM reason as in Chemins.
    ''' </summary>
    Public Const ClassId As String = "BFE852CB-EC87-4B67-AD4A-213D8A25C50F"
    Public Const InterfaceId As String = "4CBC86FE-FB0B-47EF-ADE5-7EDD8FD80B83"
    Public Const EventsId As String = "DE095353-B42B-433C-9A74-8713DC6B8A3B"
#End Region
    Private _chemins As New Chemins
    Public Property chemins() As Chemins
        Get
            Return _chemins
        End Get
        Set(ByVal Value As Chemins)
            _chemins = Value
        End Set
    End Property
End Class



<ClassInterface(ClassInterfaceType.None)> _
<Guid("6FD6B8D1-87E8-4A1B-ABE9-20984CF41C11")> _
Public Class SettingsManager

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "6FD6B8D1-87E8-4A1B-ABE9-20984CF41C11"
    Public Const InterfaceId As String = "2454F7C6-C5A8-4AB2-AB5F-6C6D01815337"
    Public Const EventsId As String = "00542DC3-7670-4E77-B0A5-08B9582A13F9"
#End Region

    ' A creatable COM class must have a Public Sub New() 
    ' with no parameters, otherwise, the class will not be 
    ' registered in the COM registry and cannot be created 
    ' via CreateObject.
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Save(ByVal settings As Settings, ByVal fileName As String)
        ' XmlSerializer needs the public parameterless constructors and public read/write
        ' properties of Settings and Chemins. The property names become the XML element names, so
        ' renaming one stops older files from filling that value.
        Dim serializer As New XmlSerializer(GetType(Settings))
        ' FileMode.Create truncates an existing file, so the previous settings are gone as soon as
        ' this opens.
        Dim fileStream As Stream = File.Open(fileName, FileMode.Create, FileAccess.Write)
        serializer.Serialize(fileStream, settings)
        fileStream.Close()
    End Sub

    Public Function Load(ByVal fileName As String) As Settings
        Dim deserializer As New XmlSerializer(GetType(Settings))
        ' FileMode.Open throws FileNotFoundException when the file is missing; no default Settings
        ' is returned here.
        Dim fileStream As Stream = File.Open(fileName, FileMode.Open, FileAccess.Read)

        ' Elements absent from the file keep the values set by the constructors, so each path
        ' falls back to "C:\".
        ' The file is closed even when it cannot be read, so it can be written again.
        Try
            Dim loadedSettings As Settings = _
                CType(deserializer.Deserialize(fileStream), Settings)
            Return loadedSettings
        Finally
            fileStream.Close()
        End Try
    End Function

    Public Function GetSpecialFolder(ByVal folderID As String) As String
        ' folderID must be an exact, case-sensitive member name of Environment.SpecialFolder, such
        ' as "Desktop". An unknown name throws ArgumentException and Nothing throws
        ' ArgumentNullException. A numeric string also parses, but an undefined number then makes
        ' GetFolderPath throw.
        Dim id As Environment.SpecialFolder = _
            CType(System.Enum.Parse(GetType(Environment.SpecialFolder), _
            folderID), Environment.SpecialFolder)

        ' Returns an empty string when the folder does not exist on this machine, so callers
        ' should check before building paths from it.
        Return Environment.GetFolderPath(id)
    End Function

End Class
