''' <summary>
''' Shared program-wide state: point and line structures for building geometry taken from an AutoCAD
''' drawing, arrays of them, integer settings, one Calculation2D instance, and paths and string
''' arrays for INI files in the user's roaming application data folder. As module members, each is a
''' single global value visible across the project.
''' </summary>
Public Module Hairetsu


    '直線描画情報に関する構造体
    Public Structure Line
        Public stPoint As Point '始点座標
        Public enPoint As Point '終点座標
    End Structure

    Public Structure Point
        Public ptX As Double 'X座標
        Public ptY As Double 'Y座標
    End Structure

    'AutoCAD図面から取得した建物座標配列
    Public RefPntX, RefPntY As Single
    '建物を構成する直線配列
    Public stNorth As Line
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until a ReDim or assignment, and indexing it
    ''' before then throws.
    ''' </summary>
    Public stLine() As Line
    Public stPolyline() As Point
    Public stYoutoBrdr As Line
    Public JdgPnt() As Point
    Public Sinboku As Integer
    Public Youto As Integer
    Public MyCal As New ClassLibraryThings.Calculation2D

    ''' <summary>
    ''' GetFolderPath returns the folder with no trailing separator, so each path adds its own
    ''' leading backslash; all these paths are computed once, when the module is first used.
    ''' </summary>
    Public sFilePathD7 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA7.ini"
    Public sFilePathD8 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA8.ini"
    Public sFilePathD9 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA9.ini"
    Public sFilePathD10 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA10.ini"
    Public sArrayD7() As String
    Public sArrayD8() As String
    Public sArrayD9() As String
    Public sArrayD10() As String

    Public sFilePathL As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\LicenseKey.ini"
    Public sFilePathF As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\Frequency.ini"
    Public sFilePathI As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\Initialize.ini"
    Public sArrayL() As String
    Public sArrayF() As String
    Public sArrayI() As String
End Module
