' Provides a plug-in property form, derived from LiPluginFormBase, that reports a fixed type key
' and passes its own controls to the base Init method when it loads. Init receives its arguments
' by position: the button bar, the part-number text box with its selection button, two pairs given
' as Nothing, and then the length label with its text box.
Imports Tekla.Structures.Model
Imports Tekla.Structures.Catalogs
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeDdatabase.Firebird
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Dialog.UIControls

Partial Public Class LiType79_37PropForm
    Inherits LiPluginFormBase

#Region "Formular funktionen"

    ' ############################################################################################################################
    ' ############################################################################################################################
    ' ############################################################################################################################
    ' ############################################################################################################################
    ' ############################################################################################################################
    ' ############################################################################################################################
    '
    ' muss neu sein ----> 
    '
    ' ############################################################################################################################
    ' ############################################################################################################################
    ' ############################################################################################################################
    ' ############################################################################################################################
    ' ############################################################################################################################
    ' ############################################################################################################################


    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            ' This read-only property returns the same literal on every read, so any change here
            ' changes the key that every caller of Typschluessel sees.
            Return "TYPE79..37"
        End Get
    End Property

    ''' <summary>
    ''' Handles MyBase.Load, so Init runs when the form loads and before it is first shown.
    ''' </summary>
    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here, because swapping two arguments would wire a control to the wrong
        ' slot. The Nothing pairs leave those two slots without any control.
        Init( _
                OkApplyModifyGetOnOffCancel1, _
            partnoTextBox, btnSelectPartNumber, _
                Nothing, Nothing, _
                Nothing, Nothing, _
                lLdimInfo, LdimTextBox _
            )
    End Sub

#End Region 'Formular funktionen

End Class
