Namespace My
''' <summary>
''' These defaults apply when a property is not set. CurrL3Dpath and ExportPath take the user's temp
''' folder at the moment the object is created.
''' </summary>
Public Class ClsVelvavex4AcadUserXmlConfig
    Public Property ChangeToModelSpace As Boolean = False   'Einstellung, ob in den Modelspace gewechselt werden soll
    Public Property CurrL3Dpath As String = IO.Path.GetTempPath    'Einstellungen für aktuellen L3D-Pfad
    Public Property ExportPath As String = IO.Path.GetTempPath   'Einstellungen für Default/Export-Pfad
    Public Property HangermarkFontHeight As Integer = 122   'Einstellung, welche Fontgröße für den Hängermarkierungstext verwendet werden soll
    Public Property HangermarkVisible As Boolean = False
    Public Property Layer_Hangermark As String = "0"   'Einstellung, auf welches Layer die Hängermarkierungstexte gelegt werden
    Public Property Layer_Support As String = "0"   'Einstellung, welches Layer für die Trägereinfügung verwendet wird
    Public Property LoggingEnabled As Boolean = False
    Public Property PartAsBlock As Boolean = True   'Einstellung für Teile als Block einfügen
    Public Property Show_Hangermark As Boolean = False   'Einstellung, ob Hängermarkierungstexte gezeichnet werden sollen
    Public Property SkipOverrideDialog As Boolean = False   'Einstellung wie der Dialog Load3D angezeigt wird
    Public Property UseGroup As Boolean = False   'Einstellung für Teile als Gruppe einfügen
    Public Property ZoomToSupport As Boolean = False  'Einstellung, ob in die Trägerart und Größe gezoomt werden soll
End Class
End Namespace
