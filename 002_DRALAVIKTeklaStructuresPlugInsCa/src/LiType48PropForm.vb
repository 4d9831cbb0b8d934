' Two catalog plugin pieces: a properties form that reports the fixed key TYPE48 and wires its
' controls through Init on load, and a plugin whose CreatePart builds output from catalog and
' part-number data.
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Dialog
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports DRALAVIK.Catalog.ThreeDdb
Imports DRALAVIK.Catalog.ThreeD.Base

Public Class LiType48PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE48"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Nothing fills the four middle slots, so only the dialog buttons, part-number controls
        ' and dimension label and box are wired.
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Me.lLdimInfo, Me.LdimTextBox)
    End Sub

End Class


<Plugin("DRALAVIK_CATALOG_PART__TYPE_49")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType49PropForm")>
Public Class DralavikCatalogPartType49
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(objList As List(Of ModelObject))
        ' Catalog and part number come from the inherited data; the caller's list is passed
        ' straight through to Li49.
        LiType49.Li49(data.Catalog, data.PartNo, objList)
    End Sub
End Class
