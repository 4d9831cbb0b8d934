' Overrides Typschluessel to return a fixed string. On load, the form passes its
' OkApplyModifyGetOnOffCancel control, the part number box and the select button to Init, with
' Nothing in the six remaining slots.
Imports Tekla.Structures.Model

Public Class LiType__IPPropForm

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE[34].....-IP"
        End Get
    End Property

    Private Sub PropForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Init(Me.OkApplyModifyGetOnOffCancel, Me.partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub


End Class
