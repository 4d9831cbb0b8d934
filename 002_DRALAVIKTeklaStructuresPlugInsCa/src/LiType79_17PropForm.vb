' Property dialog for a catalog plugin. Typschluessel returns its type key, and the Load handler
' passes the dialog's button set, part-number box, selector button and the e, block position and L
' fields with their info labels to the base class Init.
Imports Tekla.Structures.Dialog.UIControls
Imports Tekla.Structures.Dialog
Imports System.Windows.Forms
Imports Tekla.Structures.Plugins


Public Class LiType79_17PropForm

    Inherits LiKonstanthängerPluginFormBase


#Region "Überschreibungen von LiKonstanthängerPluginFormBase"

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE79..[12]7"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Running Init from the Load handler means every passed control already exists when the
        ' base class receives it.
        Me.Init(Me.OkApplyModifyGetOnOffCancel, _
                Me.partnoTextBox, Me.btnSelectPartNumber, _
                Me.lEdimInfo, Me.edimTextBox, Me.lBlockPosInfo, Me.blockposTextBox, _
                Me.lLdimInfo, Me.LdimTextBox)
    End Sub

#End Region


End Class
