' Type 43 catalog part plugin and its property form. The Plugin attribute names the plugin, and
' PluginUserInterface links it to LiType43PropForm by its full type name. CreatePart forwards the
' catalog, part number and object list to LiType43.Li43.
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Model

<Plugin("DRALAVIK_CATALOG_PART__TYPE_43")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType43PropForm")>
Public Class DralavikCatalogPartType43
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub


    Public Overrides Sub CreatePart(objList As List(Of ModelObject))
        LiType43.Li43(Me.data.Catalog, Me.data.PartNo, objList)
    End Sub

End Class

Partial Class LiType43PropForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE43"
        End Get
    End Property

    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the first three Init arguments are set; the other six are passed as Nothing.
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
