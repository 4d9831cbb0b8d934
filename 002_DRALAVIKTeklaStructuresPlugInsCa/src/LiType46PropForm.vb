Imports System.Windows.Forms
Imports Tekla.Structures.Catalogs

Public Class LiType46PropForm
	Inherits LiPluginFormBase

	Public Overrides ReadOnly Property Typschluessel As String
		Get
			Return "TYPE46"
		End Get
	End Property

	''' <summary>
	''' Runs on Load so the designer controls exist; Nothing fills the slots this dialog does not
	''' use.
	''' </summary>
	Private Sub PropForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
		' Diese Zeile ersetzt alle anderen binding Devider Controls (nicht in dieser Version)
		Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, lLdimInfo, LdimTextBox)
	End Sub
End Class
