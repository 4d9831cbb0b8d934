' Serves as a base for Tekla plug-in dialogs that bind a derived form's part-number,
' block-position, Edim and Ldim controls, load the part list for one type key from a catalog
' database, and show and check each part's allowed ranges. A derived form must call Init after its
' controls exist. Init stores the control references, which attaches the WithEvents handlers,
' picks a catalog, loads the part list through LoadEventFunc, then locates the current part and
' fills the range labels. mydata_array and PartIdx are shared state: each change to the
' part-number text recomputes PartIdx, refreshes the labels and overwrites the dimension boxes
' with that part's minimum values. Apply and OK reach Apply only after checkDialogValues passes,
' while Modify and Get call the base methods directly.
Partial Public Class LiPluginFormBase
    Inherits Tekla.Structures.Dialog.PluginFormBase

    ''' <summary>
    ''' Created in Init; LoadEventFunc fills its list box with the part numbers of the current type.
    ''' </summary>
    Protected SelDia As SelectPartNumberForm
    ''' <summary>
    ''' Untyped, so every element access and comparison is late-bound. It stays Nothing until
    ''' LoadEventFunc reads a matching row, which is why each loop over it checks for Nothing first.
    ''' </summary>
    Protected mydata_array
    ''' <summary>
    ''' -1 means the part-number text matches no entry in mydata_array; labels then show a
    ''' placeholder and FillPluginData writes nothing.
    ''' </summary>
    Protected PartIdx As Int32 = -1
    ''' <summary>
    ''' Returned by Catalog when the form has no catalog box, and written into an empty catalog box
    ''' during validation. OnAttributesLoadedFromModel lowers it to "2010" when the model holds no
    ''' catalog value.
    ''' </summary>
    Protected mDefaultCatalog As String = "2020"

    ''' <summary>
    ''' These references stay Nothing until Init assigns them, so none of the Handles clauses below
    ''' fire before Init runs.
    ''' </summary>
    Protected WithEvents refOkApplyModifyGetOnOffCancel As Tekla.Structures.Dialog.UIControls.OkApplyModifyGetOnOffCancel
    Protected WithEvents refedimTextBox As System.Windows.Forms.TextBox
    Protected WithEvents refblockposTextBox As System.Windows.Forms.TextBox
    Protected WithEvents reflEdimInfo As System.Windows.Forms.Label
    Protected WithEvents reflBlockPosInfo As System.Windows.Forms.Label
    Protected WithEvents reflLdimInfo As System.Windows.Forms.Label
    Protected WithEvents refLdimTextBox As System.Windows.Forms.TextBox
    Protected WithEvents refpartnoTextBox As System.Windows.Forms.TextBox
    Protected WithEvents refbtnSelectPartNumber As System.Windows.Forms.Button
    Protected WithEvents refCatalogTextBox As System.Windows.Forms.TextBox

    ''' <summary>
    ''' LoadEventFunc takes Substring(4) of this key outside its Try block, so a key shorter than
    ''' four characters makes Init throw.
    ''' </summary>
    Public Overridable ReadOnly Property Typschluessel() As String
        Get
            Throw New Exception("Typschluessel must be overridden")
        End Get
    End Property

    Public Overridable ReadOnly Property Catalog() As String
        Get
            If IsNothing(refCatalogTextBox) Then Return mDefaultCatalog
            Return refCatalogTextBox.Text
        End Get
    End Property

    ''' <summary>
    ''' The empty Catch swallows only a missing "Catalog" attribute. Finally then runs, so a missing
    ''' or empty value switches the default to "2010" and writes it into the box; any other
    ''' exception still propagates after Finally.
    ''' </summary>
    Public Sub OnAttributesLoadedFromModel(sender As Object, e As System.EventArgs) Handles MyBase.AttributesLoadedFromModel
        Dim mycat As String = ""
        Try
            mycat = GetAttributeValue(Of String)("Catalog")
        Catch knfex As System.Collections.Generic.KeyNotFoundException
        Finally
            If String.IsNullOrEmpty(mycat) Then
                mDefaultCatalog = "2010"
                If Not IsNothing(refCatalogTextBox) Then SetAttributeValue(refCatalogTextBox, mDefaultCatalog)
            End If
        End Try
    End Sub

    Public Sub Init(ByRef OkApplyModifyGetOnOffCancel As Tekla.Structures.Dialog.UIControls.OkApplyModifyGetOnOffCancel, _
                          ByRef partnoTextBox As System.Windows.Forms.TextBox, _
                          ByRef btnSelectPartNumber As System.Windows.Forms.Button, _
                          ByRef lEdimInfo As System.Windows.Forms.Label, _
                          ByRef edimTextBox As System.Windows.Forms.TextBox, _
                          ByRef lBlockPosInfo As System.Windows.Forms.Label, _
                          ByRef blockposTextBox As System.Windows.Forms.TextBox, _
                          ByRef lLdimInfo As System.Windows.Forms.Label, _
                          ByRef LdimTextBox As System.Windows.Forms.TextBox)

        SelDia = New SelectPartNumberForm()

        refOkApplyModifyGetOnOffCancel = OkApplyModifyGetOnOffCancel
        refpartnoTextBox = partnoTextBox
        refbtnSelectPartNumber = btnSelectPartNumber
        reflEdimInfo = lEdimInfo
        refedimTextBox = edimTextBox
        reflBlockPosInfo = lBlockPosInfo
        refblockposTextBox = blockposTextBox
        reflLdimInfo = lLdimInfo
        refLdimTextBox = LdimTextBox

        ' ContainsKey looks only at controls placed directly on the form, not at those inside
        ' panels or tabs.
        If Me.Controls.ContainsKey("catalogTextBox") Then refCatalogTextBox = Me.Controls("catalogTextBox")

        ' An empty part number is treated as a fresh dialog, so the catalog is forced to "2020";
        ' otherwise the text already in the catalog box is used.
        Dim mycatalog As String = "2020"
        If Not IsNothing(refCatalogTextBox) Then
            mycatalog = refCatalogTextBox.Text
            If partnoTextBox.Text = "" Then
                SetAttributeValue(refCatalogTextBox, "2020")
                mycatalog = "2020"
            End If
        End If

        InitAssemblyLoader(mycatalog)

        ' Order matters: LoadEventFunc fills mydata_array, FindPartnoIndex searches it to set
        ' PartIdx, and FillPluginLabels reads PartIdx.
        LoadEventFunc()
        FindPartnoIndex()
        FillPluginLabels()
    End Sub
    Private Sub LoadEventFunc()
        Dim tmp_SQL As String
        Dim sTitle As String = Typschluessel.Substring(4)
        ' The form caption is a format string whose placeholder receives the key minus its first
        ' four characters, e.g. a key "ABCD1234" gives the title "1234".
        Me.Text = String.Format(Me.Text, sTitle)
        ' Single quotes are doubled so the key stays one SQL string literal.
        tmp_SQL = "SELECT * FROM DralavikTypes where ( TypSchluessel = '" & Typschluessel.Replace("'", "''") & "' )"
        Try
            ' Catalog is read again on each DimDataDb call, so the current catalog box text picks
            ' the database.
            Using cmd As Common.DbCommand = DimDataDb(Catalog).CreateDbCommandObject(tmp_SQL)
                Using rdr As Common.DbDataReader = DimDataDb(Catalog).CreateDbDataReader(cmd)
                    If rdr.HasRows = True Then
                        If rdr.Read Then
                            ' mydata_array is two-dimensional. The first index is the field: 0
                            ' part number, 1/2 block position min/max, 3/4 Edim min/max, 5/6 Ldim
                            ' min/max. The second index is the part. Only the first matching
                            ' DralavikTypes row is used.
                            mydata_array = DimDataDb(Catalog).LiDB_GetTypeNoList(rdr.Item("TypSchluessel"), rdr.Item("TabName"), rdr.Item("BlockPos"), rdr.Item("Edim"), rdr.Item("Ldim"), -1.0)
                            SelDia.PartNumberListBox.Items.Clear()
                            For i = LBound(mydata_array, 2) To UBound(mydata_array, 2)
                                SelDia.PartNumberListBox.Items.Add(mydata_array(0, i))
                            Next
                        End If
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' After an error mydata_array keeps its earlier value, which is Nothing on the first
            ' load, so every later lookup leaves PartIdx at -1.
            MsgBox(ex.Message, MsgBoxStyle.SystemModal)
        End Try
    End Sub
    Private Sub FindPartnoIndex()
        PartIdx = -1
        SetAttributeValue(refpartnoTextBox, refpartnoTextBox.Text)
        If Not mydata_array Is Nothing Then
            ' The first matching entry wins; a duplicate part number further on is never chosen.
            For i = LBound(mydata_array, 2) To UBound(mydata_array, 2)
                If refpartnoTextBox.Text = mydata_array(0, i) Then
                    PartIdx = i
                    Exit For
                End If
            Next
        End If
    End Sub
    Private Sub FillPluginLabels()
        Dim errmess As String = "( - .. - )"
        If PartIdx > -1 Then
            ' Each label shows the part's min and max, e.g. block position limits 10 and 50 give
            ' "( 10 .. 50)".
            If Not IsNothing(reflBlockPosInfo) Then reflBlockPosInfo.Text = "( " & CStr(mydata_array(1, PartIdx)) & " .. " & CStr(mydata_array(2, PartIdx)) & ")"
            If Not IsNothing(reflEdimInfo) Then reflEdimInfo.Text = "( " & CStr(mydata_array(3, PartIdx)) & " .. " & CStr(mydata_array(4, PartIdx)) & ")"
            If Not IsNothing(reflLdimInfo) Then reflLdimInfo.Text = "( " & CStr(mydata_array(5, PartIdx)) & " .. " & CStr(mydata_array(6, PartIdx)) & ")"
        Else
            If Not IsNothing(reflBlockPosInfo) Then reflBlockPosInfo.Text = errmess
            If Not IsNothing(reflEdimInfo) Then reflEdimInfo.Text = errmess
            If Not IsNothing(reflLdimInfo) Then reflLdimInfo.Text = errmess
        End If
    End Sub

    Private Sub FillPluginData()
        If PartIdx > -1 Then
            If Not IsNothing(refblockposTextBox) Then
                Try
                    SetAttributeValue(refblockposTextBox, Convert.ToDouble(mydata_array(1, PartIdx)))
                Catch
                    SetAttributeValue(refblockposTextBox, 0.0)
                End Try
            End If
            If Not IsNothing(refedimTextBox) Then
                Try
                    SetAttributeValue(refedimTextBox, Convert.ToDouble(mydata_array(3, PartIdx)))
                Catch
                    SetAttributeValue(refedimTextBox, 0.0)
                End Try
            End If
            If Not IsNothing(refLdimTextBox) Then
                Try
                    SetAttributeValue(refLdimTextBox, Convert.ToDouble(mydata_array(5, PartIdx)))
                Catch
                    SetAttributeValue(refLdimTextBox, 0.0)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Searches mydata_array again instead of trusting PartIdx, so the check always matches the
    ''' current part-number text. The first failing check shows its message and returns False;
    ''' values equal to a min or max pass.
    ''' </summary>
    Private Function checkDialogValues() As Boolean
        Dim retval As Boolean = False
        Dim idx As Int32 = -1
        If Not mydata_array Is Nothing Then
            For i = LBound(mydata_array, 2) To UBound(mydata_array, 2)
                If refpartnoTextBox.Text = mydata_array(0, i) Then
                    idx = i
                    Exit For
                End If
            Next
        End If
        If idx = -1 Then
            MsgBox(Localization.GetText("albl_PartNoErr"), MsgBoxStyle.SystemModal)
            Exit Function
        End If
        ' An emptied catalog box is refilled with mDefaultCatalog before Apply, so a catalog value
        ' is always stored.
        If (Not IsNothing(refCatalogTextBox)) AndAlso String.IsNullOrEmpty(refCatalogTextBox.Text) Then
            SetAttributeValue(refCatalogTextBox, mDefaultCatalog)
        End If

        If Not IsNothing(refblockposTextBox) Then
            ' The text is converted with Utils.TextToDouble and compared late-bound against the
            ' stored limit.
            If Utils.TextToDouble(refblockposTextBox.Text) < mydata_array(1, idx) Then
                MsgBox(String.Format(Localization.GetText("albl_ValueLessMin"), Localization.GetText("albl_blockpos")), MsgBoxStyle.SystemModal)
                Exit Function
            End If
            If Utils.TextToDouble(refblockposTextBox.Text) > mydata_array(2, idx) Then
                MsgBox(String.Format(Localization.GetText("albl_ValueGreaterMax"), Localization.GetText("albl_blockpos")), MsgBoxStyle.SystemModal)
                Exit Function
            End If
        End If
        If Not IsNothing(refedimTextBox) Then
            If Utils.TextToDouble(refedimTextBox.Text) < mydata_array(3, idx) Then
                MsgBox(String.Format(Localization.GetText("albl_ValueLessMin"), Localization.GetText("albl_Edim")), MsgBoxStyle.SystemModal)
                Exit Function
            End If
            If Utils.TextToDouble(refedimTextBox.Text) > mydata_array(4, idx) Then
                MsgBox(String.Format(Localization.GetText("albl_ValueGreaterMax"), Localization.GetText("albl_Edim")), MsgBoxStyle.SystemModal)
                Exit Function
            End If
        End If
        If Not IsNothing(refLdimTextBox) Then
            ' A hidden Ldim box is not range-checked; its text is set to "0" so a zero length is
            ' applied instead of a stale value.
            If refLdimTextBox.Visible = True Then
                If Utils.TextToDouble(refLdimTextBox.Text) < mydata_array(5, idx) Then
                    MsgBox(String.Format(Localization.GetText("albl_ValueLessMin"), Localization.GetText("albl_Ldim")), MsgBoxStyle.SystemModal)
                    Exit Function
                End If
                If Utils.TextToDouble(refLdimTextBox.Text) > mydata_array(6, idx) Then
                    MsgBox(String.Format(Localization.GetText("albl_ValueGreaterMax"), Localization.GetText("albl_Ldim")), MsgBoxStyle.SystemModal)
                    Exit Function
                End If
            Else
                refLdimTextBox.Text = "0"
            End If
        End If

        retval = True
        Return retval
    End Function

    ''' <summary>
    ''' Apply runs only when validation passes; a failed check leaves the dialog unchanged.
    ''' </summary>
    Private Sub LiPluginFormBase_ApplyClicked(sender As Object, e As System.EventArgs) Handles refOkApplyModifyGetOnOffCancel.ApplyClicked
        If checkDialogValues() Then
            Apply()
        End If
    End Sub

    Private Sub LiPluginFormBase_CancelClicked(sender As Object, e As System.EventArgs) Handles refOkApplyModifyGetOnOffCancel.CancelClicked
        Me.Close()
    End Sub

    Private Sub LiPluginFormBase_GetClicked(sender As Object, e As System.EventArgs) Handles refOkApplyModifyGetOnOffCancel.GetClicked
        [Get]()
    End Sub

    Private Sub LiPluginFormBase_ModifyClicked(sender As Object, e As System.EventArgs) Handles refOkApplyModifyGetOnOffCancel.ModifyClicked
        Modify()
    End Sub

    ''' <summary>
    ''' Failed validation keeps the dialog open so the user can correct the values.
    ''' </summary>
    Private Sub LiPluginFormBase_OkClicked(sender As Object, e As System.EventArgs) Handles refOkApplyModifyGetOnOffCancel.OkClicked
        If checkDialogValues() Then
            Apply()
            Me.Close()
        End If
    End Sub

    Private Sub LiPluginFormBase_OnOffClicked(sender As Object, e As System.EventArgs) Handles refOkApplyModifyGetOnOffCancel.OnOffClicked
        ToggleSelection()
    End Sub

    Private Sub LiPluginFormBase_Click(sender As Object, e As System.EventArgs) Handles refbtnSelectPartNumber.Click
        ' The selector dialog is modal and owned by this form; only an OK result copies the chosen
        ' part number back.
        Dim rv As System.Windows.Forms.DialogResult = SelDia.ShowDialog(Me)
        If rv = System.Windows.Forms.DialogResult.OK Then SetAttributeValue(refpartnoTextBox, SelDia.PartNumberListBox.SelectedItem.ToString())
    End Sub

    ''' <summary>
    ''' Runs on every text change, including each typed character, so partial input gives PartIdx -1
    ''' and placeholder labels until a full part number matches.
    ''' </summary>
    Private Sub partnoTextBox_TextChanged(sender As Object, e As System.EventArgs) Handles refpartnoTextBox.TextChanged
        FindPartnoIndex()
        PartnoChanged()
    End Sub

    ''' <summary>
    ''' Overridable hook for derived forms; an override that does not call the base skips the label
    ''' and data refresh.
    ''' </summary>
    Protected Overridable Sub PartnoChanged()
        FillPluginLabels()
        FillPluginData()
    End Sub
End Class
