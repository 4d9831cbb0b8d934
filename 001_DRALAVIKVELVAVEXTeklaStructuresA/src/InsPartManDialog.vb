' Drives a dialog for choosing a catalog part type and part number by hand, checking its
' dimensions and inserting it into the open Tekla Structures model as a component. On load, the
' catalog name comes from the program file name or a -catalog argument. The type list is then read
' from the database, and an in-memory table maps type keys to preview bitmaps. Choosing a type
' reloads the part numbers into mydata_array, whose rows hold each part number and its min/max
' limits. Edits to the block position and E dimension boxes are debounced by Timer1, clamped to
' those limits and mirrored into each other, and DimChanging keeps the dialog's own writes from
' re-arming the timer.
Imports System.Data.Common
Imports System.IO
Imports Tekla.Structures.Model
Imports Tekla.Structures.Model.UI
Imports Tekla.Structures.Geometry3d

Imports DRALAVIK.Utilities.Logging
Imports DRALAVIK.Utilities.Localization
Imports DRALAVIK.PluginSelector
Imports DRALAVIK.Catalog.ThreeD.Database.Database

Public Class InsPartManDialog
    ''' <summary>
    ''' Catalog name from GetCatalog, set once in Load and passed to every DimDataDb lookup, to the
    ''' plugin lookup and to the component's "Catalog" attribute.
    ''' </summary>
    Private mCatalog As String = ""
    ''' <summary>
    ''' Re-entrancy guard: while True, the TextChanged handlers and Timer1_Tick do nothing, so text
    ''' the dialog writes itself is not taken as user input.
    ''' </summary>
    Private DimChanging As Boolean
    Private BatchMode As Boolean
    ''' <summary>
    ''' The text box whose edit started Timer1, read in Timer1_Tick to choose which check runs.
    ''' </summary>
    Private ChangedDimTextbox As TextBox
    ''' <summary>
    ''' Kept as a field because it stays bound as cbType's DataSource for the dialog's lifetime; it
    ''' is disposed in the Disposed handler.
    ''' </summary>
    Private objDataTable As DataTable
    ''' <summary>
    ''' Three rows per column: row 0 is a type key, row 1 the state cbType71_72 must have, and row 2
    ''' the bitmap; it starts with one empty column and is grown in InsPartManDialog_Load_internal.
    ''' </summary>
    Private ImageResourceNames(,) As Object = New Object(2, 0) {}
    ''' <summary>
    ''' Two-dimensional result of LiDB_GetTypeNoList, one column per part number: row 0 is the part
    ''' number, rows 1 and 2 the block position limits, rows 3 and 4 the E dimension bounds, and
    ''' rows 5 and 6 the L dimension range.
    ''' </summary>
    Private mydata_array As Object

    ''' <summary>
    ''' Shows the preview bitmap for the selected type by scanning ImageResourceNames for the first
    ''' column whose key equals the type's TypSchluessel value character for character. When
    ''' cbType71_72 is hidden the flag row is ignored; when it is shown, the flag must equal the
    ''' check state, so TYPE11 checked picks the second TYPE11 column. If nothing matches, the
    ''' picture stays empty because it is cleared first; lookup errors are ignored.
    ''' </summary>
    Private Sub changeImage()
        Dim oSelRow As DataRowView = CType(cbType.SelectedItem, DataRowView)
        Try
            PictureBox.Image = Nothing
            Dim ImgIndex As Integer
            For ImgIndex = LBound(ImageResourceNames, 2) To UBound(ImageResourceNames, 2)
                If (ImageResourceNames(0, ImgIndex) = oSelRow.Row.Item("TypSchluessel").ToString) Then
                    If (cbType71_72.Visible = False) Then
                        PictureBox.Image = CType(ImageResourceNames(2, ImgIndex), System.Drawing.Bitmap)
                        Exit For
                    Else
                        If (ImageResourceNames(1, ImgIndex) = cbType71_72.Checked) Then
                            PictureBox.Image = CType(ImageResourceNames(2, ImgIndex), System.Drawing.Bitmap)
                            Exit For
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the dimension fields and part number list for a newly chosen type. DimChanging is
    ''' set True while the text boxes are cleared and refilled, so their TextChanged handlers do not
    ''' start Timer1, and the Finally block restores the earlier value even on the early Exit Sub
    ''' paths.
    ''' </summary>
    Private Sub cbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbType.SelectedIndexChanged
        Dim PrevState As Boolean = DimChanging
        Try
            lBlockPosInfo.Text = "" : lEdimInfo.Text = "" : lLdimInfo.Text = ""
            DimChanging = True

            Dim nSelIndex As Integer = cbType.SelectedIndex
            If 0 > nSelIndex Then
                Exit Sub
            End If

            cbArtNo.Items.Clear()
            cbArtNo.Text = ""
            If cbType.SelectedIndex < 0 Or cbType.SelectedIndex > cbType.Items.Count Then
                Exit Sub
            End If
            Dim DataRow As DataRowView = CType(cbType.SelectedItem, DataRowView)

            ' The four database columns are flags: a dimension group is shown only if at least one
            ' flag is set, and each label, text box, unit label and info label follows its own
            ' flag.
            gbDims.Visible = DataRow.Row.Item("BlockPos") Or DataRow.Row.Item("Edim") Or DataRow.Row.Item("Ldim") Or DataRow.Row.Item("T_71_72")
            lBlockPos.Visible = DataRow.Row.Item("BlockPos")
            tbBlockPos.Visible = lBlockPos.Visible
            tbBlockPos.Text = ""
            lBlockPosUnits.Visible = lBlockPos.Visible
            lBlockPosInfo.Visible = lBlockPos.Visible

            lEdim.Visible = DataRow.Row.Item("Edim")
            tbEdim.Visible = lEdim.Visible
            tbEdim.Text = ""
            lEdimUnits.Visible = lEdim.Visible
            lEdimInfo.Visible = lEdim.Visible

            lLdim.Visible = DataRow.Row.Item("Ldim")
            tbLdim.Visible = lLdim.Visible
            tbLdim.Text = ""
            lLDimUnits.Visible = lLdim.Visible
            lLdimInfo.Visible = lLdim.Visible

            cbType71_72.Visible = DataRow.Row.Item("T_71_72")
            cbType71_72.Checked = False
            ' The check box caption depends on the type text: TYPE25 gets the Type72 wording and
            ' every other type gets Type71.
            If cbType.Text = "TYPE25" Then
                cbType71_72.Text = Translator.Translate("albl_WithType72")
            Else
                cbType71_72.Text = Translator.Translate("albl_WithType71")
            End If

            ' Runs after cbType71_72 is reset to unchecked, so the preview matches the unchecked
            ' state.
            changeImage()

            Dim Ldim As Double
            ' tbLdim was cleared a few lines above, so on this path Ldim comes out as -1.
            If tbLdim.Text = "" Then
                Ldim = -1
            Else
                Ldim = CType(tbLdim.Text, Double)
            End If

            ' Replaces mydata_array for the new type; cbArtNo_SelectedIndexChanged,
            ' GetMyDataArrayIndex and both Check methods all read this array.
            mydata_array = DimDataDb(mCatalog).LiDB_GetTypeNoList(cbType.Text, DataRow.Row.Item("TabName"), DataRow.Row.Item("BlockPos"), DataRow.Row.Item("Edim"), DataRow.Row.Item("Ldim"), Ldim)

            cbArtNo.Items.Clear()
            Dim Index As Integer
            For Index = LBound(mydata_array, 2) To UBound(mydata_array, 2)
                cbArtNo.Items.Add(mydata_array(0, Index))
            Next
            ' Selecting the first part number raises cbArtNo_SelectedIndexChanged, which fills the
            ' dimension boxes while DimChanging is still True, so no check is triggered.
            cbArtNo.SelectedIndex = 0
        Catch ex As Exception
            Logger.ShowExceptionMessage(Translator.Translate("albl_ErrorCbBoxPartNo"), ex)
        Finally
            DimChanging = PrevState
        End Try
    End Sub

    ''' <summary>
    ''' Releases the type table that was kept alive for the combo box binding.
    ''' </summary>
    Private Sub InsPartManDialog_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Not IsNothing(objDataTable) Then
            objDataTable.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Runs only the steps whose failure makes the dialog unusable: an error from GetCatalog,
    ''' InitAssemblyLoader or the form translation shows the full exception and closes the dialog.
    ''' Errors while loading the type list are caught and logged inside
    ''' InsPartManDialog_Load_internal, so the dialog stays open.
    ''' </summary>
    Private Sub InsPartManDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mCatalog = GetCatalog("PlacePart")
            Call InitAssemblyLoader(mCatalog)

            InsPartManDialog_Load_internal()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.SystemModal)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the image lookup table, then loads the types that allow manual selection and binds
    ''' them to cbType.
    ''' </summary>
    Private Sub InsPartManDialog_Load_internal()
        ' Form translation (MAY BE OMITTED IF THE FORM DOESN'T HAVE ANY HANDCRAFTED LABELS)
        Translator.TranslateForm(Me)

        Try
            Dim i As Integer = 0

            ' Each line widens the array by one column; ReDim Preserve can only resize the last
            ' dimension, which is why the column index is the second subscript. Order matters,
            ' because changeImage stops at the first matching column.
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE11" : ImageResourceNames(1, i) = False : ImageResourceNames(2, i) = My.Resources.Typ11 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE11" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ11a : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE12, 13 & 14" : ImageResourceNames(1, i) = False : ImageResourceNames(2, i) = My.Resources.Typ12 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE12, 13 & 14" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ12a : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE16...9" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ16 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE16..15" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.typ161 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE16..25" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.typ162 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE18" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ18 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE19..[12]7" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ19 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE19..[34]7" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ19g : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE20.2.." : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ20 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE20.9.." : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ20_9 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE21" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ21 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE22" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ22 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE25" : ImageResourceNames(1, i) = False : ImageResourceNames(2, i) = My.Resources.Typ25 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE26" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ26 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE27.2.." : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ27 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE27.9.." : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ27_9 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE28" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ28 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE29..1." : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ29_1 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE29..2." : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ29_2 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE30" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ30 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE32" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ32 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE33" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ33 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE34" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ34 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE35" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ35 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE36" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ36 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE37" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ37 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE39" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ39 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE3L" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ3L : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE40" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ40 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE41" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ41 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE42" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ42 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE42..17" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ42_17 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE43" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ43 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE44" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ44 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE44..5." : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ44_5 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE45" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ45 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE46" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ46 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE48" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ48 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE49" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ49 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE51" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ51 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE52" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ52 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE53..19" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ53_19 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE53..29" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ53_29 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE54..19" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ54_19 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE54..29" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ54_29 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE54..39" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ54_39 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE56" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ56 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE57..11" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ57 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE57..12" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ57 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE58...[12]" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ58 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE58...[3456]" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ58 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE60" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ60 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE61" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ61 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE62" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ62 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE63" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ63 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE64" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ64 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE65, 66 & 67" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ65 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE70" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ70 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE73" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ73 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE74" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ74 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE75" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ75 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE76001[1234]" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.typ760 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE76..1[67]" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.typ761 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE77" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ77 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE78" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ78 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE79..11" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ791 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE79..15" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ795 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE79..19" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ799 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE79..3[49]" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ794 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE79..37" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ797 : i += 1
            ReDim Preserve ImageResourceNames(2, i) : ImageResourceNames(0, i) = "TYPE79..[12]7" : ImageResourceNames(1, i) = True : ImageResourceNames(2, i) = My.Resources.Typ79_17

            ' Kept True while cbType is bound, because binding can raise
            ' cbType_SelectedIndexChanged and the text box handlers must not start Timer1 during
            ' that.
            DimChanging = True
            ' SqlTrue supplies the database's own literal for true, and "order by 1" sorts on the
            ' first column of DralavikTypes.
            Dim mySelectStatement As String = "SELECT * FROM DralavikTypes where  ManSelAllowed = " & DimDataDb(mCatalog).SqlTrue & " order by 1"

            ' The command and adapter are disposed after Fill, but the filled DataTable stays in
            ' objDataTable.
            Using myCommand As DbCommand = DimDataDb(mCatalog).CreateDbCommandObject(mySelectStatement)
                Using myDataAdapter As DbDataAdapter = DimDataDb(mCatalog).CreateDataAdapter(myCommand)
                    objDataTable = New DataTable

                    myDataAdapter.Fill(objDataTable)
                End Using
            End Using

            cbType.DataSource = objDataTable
            ' The combo box shows TypSchluessel, which changeImage compares against the image
            ' keys, and cbType.Text is also passed to LiDB_GetTypeNoList.
            cbType.DisplayMember = "TypSchluessel"
            cbType.ValueMember = "ID"

            DimChanging = False

            BatchMode = False
        Catch ex As Exception
            Logger.ShowExceptionMessage(Translator.Translate("albl_ErrorCbBxType"), ex)
        End Try
    End Sub

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Toggling the check box switches between the two image columns of types that have both flag
    ''' states.
    ''' </summary>
    Private Sub cbType71_72_CheckedChanged(sender As Object, e As System.EventArgs) Handles cbType71_72.CheckedChanged
        changeImage()
    End Sub

    ''' <summary>
    ''' Finds the selected part number in mydata_array and fills the visible dimension fields. Each
    ''' text box gets its lower limit (row 1, 3 or 5), and each info label shows "( low .. high)".
    ''' Info labels stay at the no-data text when their field is hidden, and a part number not found
    ''' in the array leaves everything unchanged.
    ''' </summary>
    Private Sub cbArtNo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbArtNo.SelectedIndexChanged
        Try
            Dim Index As Integer
            For Index = LBound(mydata_array, 2) To UBound(mydata_array, 2)
                If (cbArtNo.SelectedItem.ToString = mydata_array(0, Index)) Then
                    lBlockPosInfo.Text = Translator.Translate("albl_NoData")
                    lEdimInfo.Text = Translator.Translate("albl_NoData")
                    lLdimInfo.Text = Translator.Translate("albl_NoData")

                    If (lBlockPosInfo.Visible = True) Then
                        lBlockPosInfo.Text = "( " & CStr(mydata_array(1, Index)) & " .. " & CStr(mydata_array(2, Index)) & ")"
                        tbBlockPos.Text = mydata_array(1, Index)
                    End If

                    If (lEdimInfo.Visible = True) Then
                        lEdimInfo.Text = "( " & CStr(mydata_array(3, Index)) & " .. " & CStr(mydata_array(4, Index)) & ")"
                        tbEdim.Text = mydata_array(3, Index)
                    End If

                    If (lLdimInfo.Visible = True) Then
                        lLdimInfo.Text = "( " & CStr(mydata_array(5, Index)) & " .. " & CStr(mydata_array(6, Index)) & ")"
                        tbLdim.Text = mydata_array(5, Index)
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            Logger.ShowExceptionMessage(Translator.Translate("albl_ErrorSetVarData"), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a component for the selected part and inserts it at a point the user picks. A part
    ''' number with no plugin stops here with a message. When the model is not connected, nothing
    ''' happens and the dialog stays open.
    ''' </summary>
    Private Sub btnInsertPart_Click(sender As System.Object, e As System.EventArgs) Handles btnInsertPart.Click

        Dim strPartNo As String = cbArtNo.Text

        Dim plugin_name As String = PluginSelector.PluginNameFromPartNumber(mCatalog, strPartNo)
        If (plugin_name = "") Then
            MsgBox(String.Format(Translator.Translate("albl_PartNo2PartClassError"), cbArtNo.Text), MsgBoxStyle.SystemModal)
            Exit Sub
        End If

        Dim tsModel As Model = New Model()
        If tsModel.GetConnectionStatus() Then

            Try

                Dim LISEGApart As Component = New Component()
                LISEGApart.Name = plugin_name
                ' Fixed number given to the component before insertion.
                LISEGApart.Number = -100000

                Call LISEGApart.SetAttribute("Catalog", mCatalog)
                Call LISEGApart.SetAttribute("partno", cbArtNo.Text)

                ' Only the dimensions of visible fields are passed. CDbl throws on non-numeric
                ' text, which lands in the Catch below, and the dialog then closes without
                ' inserting.
                If tbEdim.Visible Then Call LISEGApart.SetAttribute("edim", CDbl(tbEdim.Text))
                If tbBlockPos.Visible Then Call LISEGApart.SetAttribute("blockpos", CDbl(tbBlockPos.Text))
                If tbLdim.Visible Then Call LISEGApart.SetAttribute("Ldim", CDbl(tbLdim.Text))

                ' The dialog is hidden before the pick so the model view can receive the click.
                Me.Hide()

                Dim eventHandler As Picker = New Picker

                Dim InsertPoint As Point
                InsertPoint = eventHandler.PickPoint(Translator.Translate("albl_PickInsertPos"))

                Dim cin As New ComponentInput
                cin.AddOneInputPosition(InsertPoint)
                LISEGApart.SetComponentInput(cin)

                ' Changes are committed only when Insert reports success.
                If LISEGApart.Insert Then
                    tsModel.CommitChanges()
                End If

            Catch ex As Exception
                MsgBox(ex.ToString & vbCrLf & ex.Message, MsgBoxStyle.SystemModal)
            End Try
            ' Closes the dialog after both success and failure once the model was connected.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Debounce: turning Timer1 off and back on restarts its countdown, so Check_BlockPos runs only
    ''' after typing pauses for one timer interval.
    ''' </summary>
    Private Sub tbBlockPos_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbBlockPos.TextChanged

        If (DimChanging = True) Then Exit Sub

        Timer1.Enabled = False
        ChangedDimTextbox = tbBlockPos
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same debounce as for the block position box, leading to Check_Edim.
    ''' </summary>
    Private Sub tbEdim_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbEdim.TextChanged

        If (DimChanging = True) Then Exit Sub

        Timer1.Enabled = False
        ChangedDimTextbox = tbEdim
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs the check for the box edited last, with DimChanging set so the corrected and derived
    ''' values written back do not restart the timer. A tick that arrives while another update is in
    ''' progress is skipped.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        If (DimChanging = True) Then Exit Sub

        DimChanging = True
        Timer1.Enabled = False

        If (ChangedDimTextbox Is tbBlockPos) Then
            Check_BlockPos()
        End If
        If (ChangedDimTextbox Is tbEdim) Then
            Check_Edim()
        End If

        DimChanging = False
    End Sub

    ''' <summary>
    ''' Linear search of row 0 of mydata_array, returning the first column whose part number equals
    ''' PartNo, or -1 when none does.
    ''' </summary>
    Public Function GetMyDataArrayIndex(PartNo As String) As Integer
        Dim Index As Integer, RetVal As Integer = -1

        For Index = LBound(mydata_array, 2) To UBound(mydata_array, 2)
            If (PartNo = mydata_array(0, Index)) Then
                RetVal = Index
                Exit For
            End If
        Next
        Return RetVal
    End Function

    ''' <summary>
    ''' Clamps the block position to rows 1..2 of the selected part, then derives the E dimension
    ''' from it. With rows 3 and 4 rising, for example 100 and 300, a block position of 50 gives 50
    ''' + 100 = 150; with them falling, 300 and 100, it gives 300 - 50 = 250. An index of -1 from
    ''' GetMyDataArrayIndex makes the array access throw, which the Catch reports. Text that is not
    ''' numeric is left unchanged.
    ''' </summary>
    Private Sub Check_BlockPos()
        Try
            Dim mydata_array_idx As Integer = GetMyDataArrayIndex(cbArtNo.Text)

            Dim v As Double
            If (IsNumeric(tbBlockPos.Text) = True) Then
                v = CType(tbBlockPos.Text, Double)

                'Prüfen ob Wert kleiner als erlaubtes Minimum ist und ggf. den eingegebenen Wert korrigieren
                If (CType(tbBlockPos.Text, Double) < CType(mydata_array(1, mydata_array_idx), Double)) Then
                    ' Clamped text is written straight into the box; DimChanging is True here, so
                    ' this does not re-arm the timer.
                    tbBlockPos.Text = CStr(mydata_array(1, mydata_array_idx))
                    Beep()
                    MsgBox(String.Format(Translator.Translate("albl_Input_value_less_than_allowed_minimum"), Translator.Translate("albl_BlockPos")), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                End If

                'Prüfen ob Wert größer als erlaubtes Maximum ist und ggf. den eingegebenen Wert korrigieren
                If (CType(tbBlockPos.Text, Double) > CType(mydata_array(2, mydata_array_idx), Double)) Then
                    tbBlockPos.Text = CStr(CType(mydata_array(2, mydata_array_idx), Double))
                    MsgBox(String.Format(Translator.Translate("albl_Input_value_greater_than_allowed_maximum"), Translator.Translate("albl_BlockPos")), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                    Beep()
                End If

                ' The order of rows 3 and 4 decides the direction: E grows with the block position
                ' when row 3 < row 4 and shrinks when it is not.
                If (CType(mydata_array(3, mydata_array_idx), Double) < CType(mydata_array(4, mydata_array_idx), Double)) Then
                    v = CType(tbBlockPos.Text, Double) + CType(mydata_array(3, mydata_array_idx), Double)
                Else
                    v = CType(mydata_array(3, mydata_array_idx), Double) - CType(tbBlockPos.Text, Double)
                End If

                ' A negative result is not written, so the E field keeps its previous value.
                If (0.0 <= v) Then
                    tbEdim.Text = CStr(v)
                End If
            End If

            ' Also cleared by Timer1_Tick after this returns; the Catch path leaves that reset to
            ' Timer1_Tick.
            DimChanging = False
        Catch ex As Exception
            MsgBox(String.Format(Translator.Translate("albl_An_Error_occured_during_check_of_XX_value"), Translator.Translate("albl_BlockPos")), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
        End Try
    End Sub

    ''' <summary>
    ''' Clamps the E dimension between rows 3 and 4 of the selected part in either order, then
    ''' derives the block position from it, reversing Check_BlockPos. With rows 300 and 100, an E of
    ''' 250 is inside the range and gives 300 - 250 = 50.
    ''' </summary>
    Private Sub Check_Edim()
        Try
            Dim mydata_array_idx As Integer = GetMyDataArrayIndex(cbArtNo.Text)

            Dim v As Double
            If (IsNumeric(tbEdim.Text) = True) Then
                v = CType(tbEdim.Text, Double)

                'Prüfen ob Wert kleiner als erlaubtes Minimum ist und ggf. den eingegebenen Wert korrigieren
                If (CType(tbEdim.Text, Double) < Math.Min(CType(mydata_array(3, mydata_array_idx), Double), CType(mydata_array(4, mydata_array_idx), Double))) Then
                    tbEdim.Text = CStr(Math.Min(CType(mydata_array(3, mydata_array_idx), Double), CType(mydata_array(4, mydata_array_idx), Double)))
                    Beep()
                    MsgBox(String.Format(Translator.Translate("albl_Input_value_less_than_allowed_minimum"), Translator.Translate("albl_EdimLong")), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                End If

                ' The upper clamp uses row 4 when the rows rise and row 3 when they fall, so
                ' together with the lower clamp the value always ends up between the two.
                If (CType(mydata_array(3, mydata_array_idx), Double) < CType(mydata_array(4, mydata_array_idx), Double)) Then
                    'Prüfen ob Wert größer als erlaubtes Maximum ist und ggf. den eingegebenen Wert korrigieren
                    If (CType(mydata_array(4, mydata_array_idx), Double) < CType(tbEdim.Text, Double)) Then
                        tbEdim.Text = CStr(CType(mydata_array(4, mydata_array_idx), Double))
                        Beep()
                        MsgBox(String.Format(Translator.Translate("albl_Input_value_greater_than_allowed_maximum"), Translator.Translate("albl_EdimLong")), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                    End If
                    v = CType(tbEdim.Text, Double) - CType(mydata_array(3, mydata_array_idx), Double)
                Else
                    If (CType(mydata_array(3, mydata_array_idx), Double) < CType(tbEdim.Text, Double)) Then
                        tbEdim.Text = CStr(CType(mydata_array(3, mydata_array_idx), Double))
                        Beep()
                        MsgBox(String.Format(Translator.Translate("albl_Input_value_greater_than_allowed_maximum"), Translator.Translate("albl_EdimLong")), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                    End If
                    v = CType(mydata_array(3, mydata_array_idx), Double) - CType(tbEdim.Text, Double)
                End If

                ' The block position written back is the distance of the E dimension from row 3,
                ' e.g. 150 - 100 = 50, and only when that is not negative.
                If (0.0 <= v) Then
                    tbBlockPos.Text = CStr(v)
                End If
            End If

            DimChanging = False
        Catch ex As Exception
            MsgBox(String.Format(Translator.Translate("albl_An_Error_occured_during_check_of_XX_value"), Translator.Translate("albl_EdimLong")), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the catalog name, with "2010" as the default. The program file name up to its first
    ''' dot must start with exeName and be at least four characters longer; the four characters
    ''' right after exeName are then used, so "PlacePartXY12.exe" with exeName "PlacePart" gives
    ''' "XY12". A "-catalog" argument followed by a value overrides this; only the first such pair
    ''' counts, and a trailing "-catalog" is ignored.
    ''' </summary>
    Friend Shared Function GetCatalog(exeName As String) As String
        Dim catalog As String = "2010"
        Dim assemblyName As String = My.Application.Info.AssemblyName
        Dim exePath As String = Environment.GetCommandLineArgs()(0)
        Dim exeFileName As String = Path.GetFileName(exePath)
        ' A name without a dot (-1) or starting with one (0) keeps the assembly name.
        Dim dotPos As Integer = exeFileName.IndexOf(".")
        If 0 < dotPos Then
            assemblyName = exeFileName.Substring(0, dotPos)
        End If

        If exeName.Length + 4 <= assemblyName.Length And assemblyName.StartsWith(exeName) Then
            catalog = assemblyName.Substring(exeName.Length, 4)
        End If

        ' Unlike Environment.GetCommandLineArgs, this collection leaves out the program path, so
        ' index 0 is the first real argument.
        Dim args As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        Dim ArgIndex As Integer
        For ArgIndex = 0 To args.Count - 1
            If args(ArgIndex).Equals("-catalog") AndAlso ArgIndex < args.Count - 1 Then
                catalog = args(ArgIndex + 1)
                Exit For
            End If
        Next
        Return catalog
    End Function
End Class
