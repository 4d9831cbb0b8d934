' Property form for type-11 parts: it gives the base form the TYPE11 key, and on load it passes
' its buttons, text boxes and info labels to the base Init method.
Option Explicit On

Imports System.Windows.Forms

Imports DRALAVIK.TeklaStructures.PlugIns.LookupWithTree


Public Class LiType11PropForm
    Inherits LiKonstanthängerPluginFormBase
    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE11"
        End Get
    End Property
    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Init(OkApplyModifyGetOnOffCancel, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, lBlockPosInfo, blockposTextBox, Nothing, Nothing)
    End Sub
End Class
