Imports Tekla.Structures.Dialog
Imports DRALAVIK.TeklaStructures.Catalog.PostProcessing

Public Class LiType76PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE76"
        End Get
    End Property

    ''' <summary>
    ''' This form uses the three-argument Init call, where the Type 74 and 75 forms pass six further
    ''' Nothing arguments.
    ''' </summary>
    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber)
    End Sub

End Class
