' Pairs the TYPE63 dialog form with its plug-in class, whose CreatePart forwards the catalog and
' part number to LiType63.Li63.
Option Strict Off
Imports Tekla.Structures.Dialog

Partial Public Class LiType63PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            ' This fixed key is the only member that tells this form apart from the other type
            ' forms.
            Return "TYPE63"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the button bar, part-number box and select button are passed to Init.
        Me.Init(OkApplyModifyGetOnOffCancel1, _
                partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class

''' <summary>
''' The interface attribute refers to the form by its full name as a string, so renaming the form or
''' its namespace means editing this string too.
''' </summary>
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_63")> _
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType63PropForm")> _
Public Class DralavikCatalogPartType63
    Inherits DralavikCatalogPluginBasePartno
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        LiType63.Li63(Me.data.Catalog, Me.data.PartNo, objList)
    End Sub

End Class
