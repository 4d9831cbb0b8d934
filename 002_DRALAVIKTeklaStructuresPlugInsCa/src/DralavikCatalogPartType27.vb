' Registers a Tekla Structures plug-in under a fixed name and ties it to a property form. Its data
' object goes straight to the part-number catalog base class. Part creation is handed to
' LiType27.Li27, so this class only supplies its key string and forwards calls.
Imports Tekla.Structures.Model
Imports DRALAVIK.Utilities.Logging

Imports DRALAVIK.Catalog._3D.PlugIns.Tools

Imports DRALAVIK.Catalog
Imports DRALAVIK.Catalog._3D.PlugIns

<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_27")> _
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType27PropForm")> _
Public Class DralavikCatalogPartType27
    Inherits DralavikCatalogPluginBasePartno

#Region "Constructor"

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)

    End Sub

#End Region 'Constructor

#Region "Methoden"

#Region "Protected methods"
    Public Overrides Function GetTypschluessel() As String
        ' Fixed key string that this plug-in returns as its override of the base class's key.
        Return "TYPE27.2.."
    End Function

#End Region '    Protected methods

#Region "Public methods"

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Forwards the catalog, part number and caller's object list unchanged.
        LiType27.Li27(data.Catalog, data.PartNo, objList)
    End Sub

#End Region '    Public methods

#End Region 'Methoden

End Class
