' Pairs a property form keyed "TYPE73" with a Tekla model plugin, which passes its stored catalog
' and part number to LiType73.Li73 to fill the given object list.
Imports DRALAVIK.Catalog.ThreeD
Imports Tekla.Structures.Plugins

Public Class LiType73PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE73"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class

''' <summary>
''' The PluginUserInterface attribute names the dialog only as text, so it must match
''' LiType73PropForm's namespace-qualified name.
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_73")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType73PropForm")>
Public Class DralavikCatalogPartType73
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        LiType73.Li73(MyBase.data.Catalog, MyBase.data.PartNo, objList)
    End Sub

End Class
