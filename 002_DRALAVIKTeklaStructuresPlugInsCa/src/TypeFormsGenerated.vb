' Connects catalog part types 35, 36 and 37 to Tekla Structures. Each form class returns its type
' key and, on load, passes its command bar, part-number text box and selection button to the base
' form's Init. The plugin classes build model objects from the catalog and part number held in
' their data object. Type 36 also looks up an e value in its type 36 record and hands data.dEdim
' to its builder, while type 37 passes the manual-insert flag instead.
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.TeklaStructures.PlugIns.Catalog.Utilities
Imports DRALAVIK.TeklaStructures.ExtensionMethods

Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Dialog.UIControls


' ********************** Type 35 GUI *********************************
Partial Public Class LiType35PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE35"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the first three Init slots get controls here; the other six are left as Nothing.
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub


End Class

' ********************** Type 36 GUI and EOL *********************************
''' <summary>
''' The form is named by string, so renaming LiType36PropForm or its namespace breaks this link
''' without a compile error.
''' </summary>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType36PropForm")>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_36")>
Public Class DralavikCatalogPartType36 : Inherits DralavikCatalogPluginBasePartnoEdim

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdim)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetEdim() As Double
        ' The part's e value comes from its type 36 record.
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType36(data.PartNo).e
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Passes the dEdim already stored in data rather than calling GetEdim, so the builder gets
        ' whatever value the data object holds; the last argument is fixed at 0.
        LiType36.Li36(data.Catalog, data.PartNo, objList, data.dEdim, 0)
    End Sub
End Class


Partial Public Class LiType36PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE36"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Wired the same way as the type 35 form, with the same six Init slots left empty.
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class

' ********************** Type 37 GUI and EOL *********************************
<Plugin("DRALAVIK_CATALOG_PART__TYPE_37"), PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType37PropForm")>
Public Class DralavikCatalogPartType37 : Inherits DralavikCatalogPluginBasePartno
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' ManualInsert is passed through unchanged, and the two trailing arguments are always 0
        ' for this type.
        LiType37.Li37(data.Catalog, data.PartNo, data.ManualInsert, objList, 0, 0)
    End Sub
End Class
