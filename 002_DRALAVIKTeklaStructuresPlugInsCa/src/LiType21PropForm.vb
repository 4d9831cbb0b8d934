' Ties catalogue hanger types 21 and 22 into Tekla Structures as plug-ins, each with a property
' form for part number, E and block position. GetEdim reads offset e for the part number from the
' catalogue's database, and CreatePart has the type's builder add the part's model objects to
' objList.
Imports DRALAVIK.Catalog.ThreeD.Database.Model
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.PluginSelector.Content
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

Public Class LiType21PropForm : Inherits LiFederhängerPluginFormBase
    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Connects the button row, the part number box and its picker, and the E and block
        ' position boxes with their range labels.
        Me.Init(Me.OkApplyModifyGetOnOffCancel, Me.partnoTextBox, Me.btnSelectPartNumber, Me.lEdimInfo, Me.edimTextBox, Me.lBlockPosInfo, Me.blockposTextBox, Nothing, Nothing)
    End Sub

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            ' Matches the key that DralavikCatalogPartType21.GetTypschluessel returns.
            Return "TYPE21"
        End Get
    End Property
End Class

''' <summary>
''' The PluginUserInterface string must be the form's full type name, so renaming the form or its
''' namespace breaks the link.
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_22")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType22PropForm")> _
Public Class DralavikCatalogPartType22 : Inherits DralavikCatalogPluginBasePartnoEdimBlockPos
    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetEdim() As Double
        ' Offset e of this part number from the catalog database.
        Return DimDataDb(Me.data.Catalog).LiDB_GetType22(Me.data.PartNo).e
    End Function

    Public Overrides Sub CreatePart(objList As List(Of ModelObject))
        ' Builds from the stored dEdim, not from the catalogue offset that GetEdim returns.
        LiType22.Li22(Me.data.Catalog, Me.data.PartNo, Me.data.dEdim, objList)
    End Sub
End Class

<Plugin("DRALAVIK_CATALOG_PART__TYPE_21")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType21PropForm")> _
Public Class DralavikCatalogPartType21 : Inherits DralavikCatalogPluginBasePartnoEdimBlockPos
    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE21"
    End Function

    Public Overrides Function GetEdim() As Double
        Return DimDataDb(Me.data.Catalog).LiDB_GetType21(Me.data.PartNo).e
    End Function

    Public Overrides Sub CreatePart(objList As List(Of ModelObject))
        LiType21.Li21(Me.data.Catalog, Me.data.PartNo, Me.data.dEdim, objList)
    End Sub
End Class
