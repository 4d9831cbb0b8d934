' Property form that overrides the base form's type key and, on its own Load event, hands its
' part-number controls to the inherited Init routine.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports Tekla.Structures.Dialog
Imports DRALAVIK.TeklaStructures.PlugIns

Partial Public Class LiType60PropForm
    Inherits LiPluginFormBase

#Region "LiPluginFormBase implementation"
    ''' <inheritdocs /> 
    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE60"
        End Get
    End Property
#End Region

#Region "Catalog functionality"
    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the first three arguments carry controls: the OkApplyModifyGetOnOffCancel1 control,
        ' partnoTextBox and btnSelectPartNumber. The remaining six are passed as Nothing.
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
#End Region

End Class
