' Pairs a property dialog keyed "TYPE25" with a catalog part plugin that builds type 26 parts. On
' load, the dialog passes its part number box, selection button, edim and block position fields
' and command buttons to the base form's Init. The plugin gets its part number, edim and block
' position data through its base and takes a default edim from the catalog's type 26 record. It
' then passes the catalog, part number, chosen edim and object list to LiType26.Li26.
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Model
Imports Tekla.Structures.Dialog
Imports System.ComponentModel
Imports System.Collections.Generic
Imports Tekla.Structures.Dialog.UIControls
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeDdatabase.Firebird
Imports DRALAVIK.TeklaStructures.Modeling
Imports Tekla.Structures

#Region "Form Class LiType25PropForm"

Partial Public Class LiType25PropForm
    Inherits LiFederhängerPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE25"
        End Get
    End Property

    Sub New()
        InitializeComponent()
    End Sub

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs on Load, after InitializeComponent has created these controls; the last two slots
        ' get Nothing.
        Init(OkApplyModifyGetOnOffCancel, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, lBlockPosInfo, blockposTextBox, Nothing, Nothing)

    End Sub

End Class
#End Region

#Region "Main C Class"

''' <summary>
''' The plugin name and the PluginUserInterface form name bind this class to its dialog.
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_26")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType26PropForm")> _
Public Class DralavikCatalogPartType26
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos


    Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)

    End Sub

    Public Overrides Function GetEdim() As Double
        ' The default mounting dimension is the x field of the part number's type 26 record.
        Return ((modVelvavex4TsDb.DimDataDb(data.Catalog)).LiDB_GetType26(data.PartNo).x)
    End Function


    Public Overrides Sub CreatePart(ByVal objList As List(Of Tekla.Structures.Model.ModelObject))
        ' Passes the stored data.dEdim rather than recomputing GetEdim's default.
        LiType26.Li26(data.Catalog, data.PartNo, data.dEdim, objList)
    End Sub

End Class
#End Region
