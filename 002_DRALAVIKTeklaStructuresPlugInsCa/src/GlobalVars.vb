Option Strict Off
Option Explicit On
''' <summary>
''' Module-level fields shared by all code in the namespace.
''' </summary>
Public Module GlobalVars

    'Loadgroup Names speichern
    Public StringInRootNameSpace As String = "xx"

    Public LiDreh90 As Integer

    Public LiUAnschl As Integer

    'Bei Hakenkonstruktionen muß noch abgefragt werden, ob an beiden Seiten Hctrl-Konstruktionen sind, um den Wert für HOEH_DIFF einzusetzen
    'Bei Nichthakenkonstruktionen bei gleicher Höhe oberen Rohrkante mit den LISL-unteren Kante muß HOEH_DIFF bei Kontrolle = 0 geschrieben werden
    Public LiHoehendiff As Double

    Public insertPartManual As Boolean

    Public WithType_71_72 As Boolean

    Public HaengerN As Double

    Public mZoffset As Double

    Public TYP53_29_X As Double

    Public LiLoadGroup As String

    Public typ77anz As Integer
    Public typ77dis As Integer

    'DBVariablen
    Public strDatenbankPfad As String

    Public Supportdata As TypeDefs.TSupportdata

    ''' <summary>
    ''' PartListData stays Nothing until an array is assigned.
    ''' </summary>
    Public PartListData() As TypeDefs.TpartListData

End Module
