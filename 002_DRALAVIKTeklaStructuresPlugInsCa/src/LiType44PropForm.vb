' Supplies the property form for the TYPE44 catalog part. It reports a fixed type key and, on
' load, passes its controls to the base class Init.
Imports System

Public Partial Class LiType44PropForm
    Inherits LiPluginFormBase

#Region "Construction"
    '''<summary>
    ''' Initializes a new instance of the LiType44PropForm class.
    '''</summary>
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Properties"
    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            ' This fixed key is returned through the base-class override, so changing it changes
            ' the key the form reports.
            Return "TYPE44"
        End Get
    End Property
#End Region

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the first three slots get controls: the OK/apply control, the part-number box and
        ' the select button. The remaining six are passed as Nothing.
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
