' Property form for the TYPE79..19 plugin that reports its type key and, on load, hands its
' controls to the base class Init, passing Nothing for four slots it fills with no control.
Imports NorleTec
Imports DRALAVIK.Catalog.ThreeD.Database

Public Class LiType79_19PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE79..19"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Me.lLdimInfo, Me.LdimTextBox)
    End Sub
End Class
