Imports DRABETRO.Data
#Region "Structures"

''' <summary>
''' Struture utilisée qui contient les différentes catégories de fichiers que l'on peut traiter
''' </summary>
''' <remarks></remarks>
Public Structure cFileCateg
    ''' <summary>
    ''' Visual Basic requires a Structure to declare at least one instance field or event, and
    ''' constants do not count, so removing this field stops the structure from compiling.
    ''' </summary>
    Private void As Integer
    ''' <summary>Catégorie corrspondant aux fichiers maps (.gbx) </summary>
    Public Const csMap As String = "MAP"
    ''' <summary>Catégorie corrspondant aux Paintings (.gbx) </summary>
    Public Const csPainter As String = "PAINTER"
    ''' <summary>Catégorie corrspondant au profil utilisateur Trackmania (.cfg) </summary>
    Public Const csUser As String = "USER"
    ''' <summary>Catégorie corrspondant aux Blocs (.git,.gbx) </summary>
    Public Const csBloc As String = "BLOC"
    ''' <summary>Catégorie corrspondant aux module matériels (.gbx) </summary>
    Public Const csMT As String = "MT"
    ''' <summary>Catégorie corrspondant aux Skins (.tga) </summary>
    Public Const csSkin As String = "SKIN"
    ''' <summary>
    ''' Category string for TMUP link lists.
    ''' </summary>
    Public Const csTMUPLink As String = "TMUP_LIST"
    ''' <summary>
    ''' Category string for TMUP packs.
    ''' </summary>
    Public Const csTMUPPack As String = "TMUP_PACK"
End Structure


#End Region
