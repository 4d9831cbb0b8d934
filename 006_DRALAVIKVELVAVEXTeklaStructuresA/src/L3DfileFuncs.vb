' Imports L3D support description files into the open Tekla Structures model as one component per
' file. File names come from a dialog or a direct path and pass through OpenL3Ds to ProcessL3D.
' ProcessL3D reads each file line by line: tagged "$*" lines and the global info block fill the
' shared GlobalVars.Supportdata, and parts-list rows are collected by ReadPartListData. The header
' list, header dictionary, part list, material dictionary and version are module state that
' ProcessL3D resets for every file. In older files, material lines must come before the part rows
' that look them up. The collected values and one attribute set per part are written onto a
' component, which is inserted at the origin and then rotated and moved into place.
Imports TSM = Tekla.Structures.Model
Imports Tekla.Structures.Model.Operations
Imports System.Text.RegularExpressions
Imports LOC = DRALAVIK.Utilities.Localization.Translator
Imports LOG = DRALAVIK.Utilities.Logging
Module L3DfileFuncs

    ''' <summary>
    ''' Catalog name of the file being processed; ProcessL3D overwrites it at the start of each
    ''' file.
    ''' </summary>
    Private mCatalog As String = ""
    ''' <summary>
    ''' Maps a part type key to its material, built from the "$*     410" lines of the current file;
    ''' rows of files older than version 10.0 take their material from here instead of from a
    ''' column.
    ''' </summary>
    Private mDicMaterial As Dictionary(Of String, String) = Nothing
    ''' <summary>
    ''' Header columns of the parts list in left-to-right order; filled when ReadPartListData meets
    ''' the first row of a file, which becomes the header.
    ''' </summary>
    Public ListPartHeader As List(Of PartHeader)
    ''' <summary>
    ''' Maps each heading to its index in ListPartHeader. ReadPartListData treats a Nothing value as
    ''' the signal that the next row is the header, so ProcessL3D sets it to Nothing for every file.
    ''' </summary>
    Public DicPartHeader As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Part rows collected for the current file, in file order apart from the pair swap in
    ''' ReadPartListData; ProcessL3D turns each entry into one set of component attributes.
    ''' </summary>
    Public ListPartData As List(Of TypeDefs.TPartListData)
    ''' <summary>
    ''' One column of the parts-list header: StartIdx is the 0-based column where the heading
    ''' starts, and the value slice runs from there up to but not including EndIdx.
    ''' </summary>
    Structure PartHeader
        Dim HeaderIndex As Integer
        Dim Heading As String
        Dim StartIdx As Integer
        Dim EndIdx As Integer
    End Structure

    ''' <summary>
    ''' mL3Dversion is reset to the default for each file. A file without a "$*     998" line is read
    ''' with the default version. That line must come before the parts list, because
    ''' ReadPartListData checks the version on every row.
    ''' </summary>
    Dim mL3Dversion As TypeDefs.L3Dversion = New TypeDefs.L3Dversion

    ''' <summary>
    ''' Lets the user pick one or more L3D files and imports them all, storing the folder of the
    ''' first selected file as the next starting folder. Returns True only when the dialog was
    ''' confirmed; any exception is shown and yields False.
    ''' </summary>
    Public Function SelectL3DFiles(strCatalog As String) As Boolean
        Dim Result As Boolean = False
        Try
            Dim ofd As OpenFileDialog = New OpenFileDialog
            ofd.FileName = ""
            ofd.Filter = LOC.Translate("albl_FileOpenDialog_L3D_FilterText")
            '
            ofd.Multiselect = True

            ' A stored folder that cannot be applied is ignored, and the dialog opens at its
            ' default location.
            Try
                ofd.InitialDirectory = My.ApplicationSettings.CurrL3Dpath
            Catch
            End Try
            If ofd.ShowDialog() = DialogResult.OK Then
                Try
                    ' Settings failures are swallowed, so a failure to save the folder never stops
                    ' the import.
                    My.ApplicationSettings.CurrL3Dpath = System.IO.Path.GetDirectoryName(ofd.FileName)
                    My.ApplicationSettings.saveUserSettings()
                Catch
                End Try
                OpenL3Ds(strCatalog, ofd.FileNames)
                Result = True
            End If
        Catch exc As Exception
            LOG.Logger.ShowExceptionMessage(exc)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Imports a single named file without a dialog. Returns False when the file does not exist,
    ''' and also when an exception escapes the import; that exception is shown to the user.
    ''' </summary>
    Public Function ImportL3DFile(strCatalog As String, fname As String) As Boolean
        Dim Result As Boolean = False
        Try
            If System.IO.File.Exists(fname) Then
                Try
                    My.ApplicationSettings.CurrL3Dpath = System.IO.Path.GetDirectoryName(fname)
                    My.ApplicationSettings.saveUserSettings()
                Catch
                End Try
                ' OpenL3Ds skips the Nothing slot at index 0, so only fname is processed. Because
                ' the array's upper bound is 1, ProcessL3D receives False for its zoom flag.
                Dim s() As String = {Nothing, fname}
                OpenL3Ds(strCatalog, s)
                Result = True
            End If
        Catch exc As Exception
            LOG.Logger.ShowExceptionMessage(exc)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Processes each non-empty name in turn and always returns True. An exception from ProcessL3D
    ''' is not caught here, so it stops the remaining files and reaches the caller's handler.
    ''' </summary>
    Public Function OpenL3Ds(strCatalog As String, ByRef FileNames() As String) As Boolean


        Dim first As Integer = 0
        Dim ilast As Integer = UBound(FileNames)
        Dim i As Integer
        For i = first To ilast
            ' Comparing a String with Nothing treats Nothing as an empty string, so both Nothing
            ' and "" entries are skipped.
            If FileNames(i) <> Nothing Then
                Operation.DisplayPrompt(String.Format("Processing File {0} of {1}: {2}", i + 1, ilast + 1, System.IO.Path.GetFileName(FileNames(i))))
                ' The zoom flag is True only for a one-element array, that is, a dialog selection
                ' of a single file.
                ProcessL3D(strCatalog, FileNames(i), ilast = 0)
            End If
        Next
        ' The count is the array length, including any skipped slots.
        Operation.DisplayPrompt(String.Format("L3D import of {0} files finished", ilast + 1))

        Return True
    End Function

    ''' <summary>
    ''' Cuts the first space-separated token from s, converts it to a Double and leaves the
    ''' remainder in s, so repeated calls walk through a line from left to right. The "." is
    ''' replaced by the culture's separator first; under a comma culture, "3856.000 840.000" yields
    ''' 3856 and leaves "840.000" in s. A token that is not a number throws.
    ''' </summary>
    Public Sub GetFirstDoubleInStr(ByRef s As String, ByRef value As Double)
        s = Trim(s)
        Dim iPosBL As Integer = InStr(1, s, " ", vbTextCompare)
        Dim s1 As String

        If iPosBL > 0 Then
            s1 = Left(s, iPosBL - 1)
            s = Trim(Right(s, Len(s) - iPosBL))
        Else
            s1 = s
            s = ""
        End If
        s1 = Replace(s1, ".", DecimalSeparator, , , vbBinaryCompare)
        value = CType(s1, Double)
    End Sub

    ''' <summary>
    ''' Walks tokens the same way as GetFirstDoubleInStr but for integers and without the separator
    ''' replacement. When only one token remains, s is left holding it rather than emptied.
    ''' </summary>
    Public Sub GetFirstIntInStr(ByRef s As String, ByRef value As Integer)
        s = Trim(s)
        Dim iPosBL As Integer = InStr(1, s, " ", vbTextCompare)
        If iPosBL > 0 Then
            value = Left(s, iPosBL - 1)
            s = Trim(Right(s, Len(s) - iPosBL))
        Else
            value = CType(s, Integer)
        End If
    End Sub

    ''' <summary>
    ''' Walks text tokens the same way; as with the integer version, a last token stays in s after
    ''' it is returned.
    ''' </summary>
    Public Sub GetFirstStrInStr(ByRef s As String, ByRef value As String)
        s = Trim(s)
        Dim iPosBL As Integer = InStr(1, s, " ", vbTextCompare)
        If iPosBL > 0 Then
            value = Trim(Left(s, iPosBL - 1))
            s = Trim(Right(s, Len(s) - iPosBL))
        Else
            value = s
        End If
    End Sub

    ''' <summary>
    ''' Reads the value for heading head from a parts-list row into obj. From version 10.0 the value
    ''' is sliced from the fixed columns found by ScanPartHeader, so call order does not matter and
    ''' an unknown heading leaves obj untouched. For older versions the heading is ignored: each
    ''' call takes and removes the next space-separated token from line, so the call order in
    ''' ReadPartListData must match the file's column order.
    ''' </summary>
    Public Sub GetPartValue(ByRef line As String, head As String, ByRef obj As [Object])
        If mL3Dversion.IsAtLeast(10, 0) Then
            If DicPartHeader.ContainsKey(head) Then
                Dim ph As PartHeader = ListPartHeader(DicPartHeader(head))
                ' Example: in the header "Type   Ori", Type has StartIdx 0 and EndIdx 6, so the
                ' row "2012AB 1" gives "2012AB". A row shorter than a column's EndIdx makes
                ' Substring throw.
                Dim s As String = line.Substring(ph.StartIdx, ph.EndIdx - ph.StartIdx).Trim
                obj = s
            End If
        Else
            line = Trim(line)
            Dim idx As Integer = InStr(1, line, " ", vbTextCompare)
            If 0 < idx Then
                obj = Trim(Left(line, idx - 1))
                line = Trim(Right(line, Len(line) - idx))
            Else
                obj = line
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds the column layout from the parts-list header row and starts a new, empty part list.
    ''' Each run of non-blank characters is one heading; hyphenated headings such as X-Value stay
    ''' whole because \S+ spans the hyphen. A repeated heading makes Dictionary.Add throw.
    ''' </summary>
    Public Sub ScanPartHeader(DataLine As String)
        ListPartHeader = New List(Of PartHeader)
        DicPartHeader = New Dictionary(Of String, Integer)
        ListPartData = New List(Of TypeDefs.TPartListData)


        Dim pattern As String = "\b(\S+)\b"
        Dim ms As MatchCollection
        ms = Regex.Matches(DataLine, pattern, RegexOptions.Compiled)
        For i As Integer = 0 To ms.Count - 1
            Dim h As New PartHeader
            Dim s As String = ms.Item(i).Value
            h.Heading = s
            h.StartIdx = ms.Item(i).Index
            ' A slice ends one character before the next heading starts, and the last slice runs
            ' to the end of the header line; for "Type   Ori" the Type slice covers columns 0 to
            ' 5.
            If i < ms.Count - 1 Then
                h.EndIdx = ms.Item(i + 1).Index - 1
            Else
                h.EndIdx = DataLine.Length
            End If
            h.HeaderIndex = i
            ListPartHeader.Add(h)
            DicPartHeader.Add(s, i)
        Next
    End Sub

    ''' <summary>
    ''' Handles one non-blank parts-list row. The first row of each file becomes the header, and
    ''' every later row becomes a TPartListData appended to ListPartData. A type of fewer than four
    ''' characters throws in the pair check below.
    ''' </summary>
    Public Sub ReadPartListData(DataLine As String)
        If IsNothing(DicPartHeader) Then
            ScanPartHeader(DataLine)
        Else
            Dim pd As TypeDefs.TPartListData = New TypeDefs.TPartListData
            GetPartValue(DataLine, "Type", pd.Type)
            GetPartValue(DataLine, "Ori", pd.Ori)
            GetPartValue(DataLine, "Rot90", pd.Rot90)
            GetPartValue(DataLine, "Ori_Bottom", pd.Ori_Bottom)
            GetPartValue(DataLine, "E_DIM", pd.E_DIM)
            GetPartValue(DataLine, "Pipe", pd.Pipe)
            GetPartValue(DataLine, "Width", pd.Width)
            GetPartValue(DataLine, "X-Value", pd.Xoff)
            GetPartValue(DataLine, "Y-Value", pd.Yoff)
            GetPartValue(DataLine, "Z-Value", pd.Zoff)
            GetPartValue(DataLine, "Top-Con", pd.TopCon)

            ' Version 10.0 and later rows carry a Material column. Older rows look up their full
            ' type in mDicMaterial, so they hit only when the type equals a key as ProcessL3D
            ' stores it. Otherwise Material keeps the value the new record started with.
            If mL3Dversion.IsAtLeast(10, 0) Then
                GetPartValue(DataLine, "Material", pd.Material)
            Else
                If mDicMaterial.ContainsKey(pd.Type) Then
                    pd.Material = mDicMaterial(pd.Type)
                End If
            End If

            'wenn erforderlich weitere Werte
            pd.BotCon = 1
            ' Every row starts with BotCon 1; only the moved entry of a swapped pair is set to 0.
            ListPartData.Add(pd)
            ' A new row whose type has "20" as its first two characters and "9" as its fourth is
            ' checked against the row before it; Count > 1 ensures that row exists.
            If ListPartData.Count > 1 AndAlso pd.Type.Substring(0, 2) = "20" And pd.Type.Substring(3, 1) = "9" Then
                Dim pdn As TypeDefs.TPartListData
                Dim pdp As TypeDefs.TPartListData
                Dim dummy As Double
                '
                pdn = ListPartData(ListPartData.Count - 1)
                ' This reads the entry before the new one.
                pdp = ListPartData(ListPartData.Count - 2)
                ' When the previous row has "20" and "2" in the same positions, the two rows trade
                ' places so the 9-row comes first, and their orientation and heights are then
                ' adjusted.
                If pdp.Type.Substring(0, 2) = "20" And pdp.Type.Substring(3, 1) = "2" Then
                    '  Unterlegtöpfe tauschen
                    'tausche 20x-9 und 20x-2
                    ListPartData(ListPartData.Count - 2) = pdn
                    ListPartData(ListPartData.Count - 1) = pdp
                    ' Ori is mirrored as 1 - Ori, so 0 becomes 1 and 1 becomes 0. pdp then takes
                    ' the mirror of the new value, which equals pdn's original orientation.
                    pdn.Ori = -pdn.Ori + 1
                    'tausche Zoff
                    dummy = pdn.Zoff
                    pdn.Zoff = pdp.Zoff
                    '20x-9 : sollte 20x-2-Scheibe sein
                    pdp.Ori = -pdn.Ori + 1
                    ' pdn now holds pdp's old Zoff, and pdp is placed E_DIM above it. For example,
                    ' pdn Zoff 50 and E_DIM 10 with pdp Zoff 30 end as pdn Zoff 30 and pdp Zoff
                    ' 40.
                    pdp.Zoff = pdn.Zoff + pdn.E_DIM
                    pdp.BotCon = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Find the decimal separator of the current culture.
    ''' </summary>
    Public Function DecimalSeparator() As String

        ' Format 1.3 with the current culture.
        Dim value As Double = 1.3
        ' Retrieve formatted value.
        Dim sret As String = CStr(value)

        ' Result is 1,3
        Dim strChar = Mid(sret, 2, 1)
        ' The character is taken by position, so this expects the culture to format 1.3 with a
        ' one-digit integer part and a one-character separator. Callers swap "." for it before
        ' parsing in the current culture.
        Return strChar

    End Function

    ''' <summary>
    ''' Imports one L3D file into the model. A first pass over all lines fills Supportdata from
    ''' tagged "$*" lines, the header values from the global info block and the part rows from the
    ''' parts list. A second step builds one component from those values and inserts it.
    ''' </summary>
    Public Sub ProcessL3D(strCatalog As String, filename As String, UseZoomToSupport As Boolean)
        mCatalog = strCatalog
        ListPartHeader = Nothing
        DicPartHeader = Nothing
        ListPartData = Nothing
        mL3Dversion = New TypeDefs.L3Dversion
        '
        GlobalVars.Supportdata.breiteDB = 0.0
        GlobalVars.Supportdata.breiteEingabe = 0.0
        GlobalVars.Supportdata.CalcPoint = ""
        GlobalVars.Supportdata.ConnectionPoints = Nothing
        GlobalVars.Supportdata.CusDrwNo = ""
        GlobalVars.Supportdata.ForceDeviation = 0.0
        GlobalVars.Supportdata.HangerMark = ""
        GlobalVars.Supportdata.height = 0.0
        GlobalVars.Supportdata.Insulation = 0
        GlobalVars.Supportdata.VelvavexDrwNo = ""
        GlobalVars.Supportdata.Load1 = 0.0
        GlobalVars.Supportdata.Load2 = 0.0
        GlobalVars.Supportdata.Load3 = 0.0
        GlobalVars.Supportdata.Load4 = 0.0
        GlobalVars.Supportdata.Load5 = 0.0
        GlobalVars.Supportdata.Move1 = 0.0
        GlobalVars.Supportdata.Move2 = 0.0
        GlobalVars.Supportdata.Move3 = 0.0
        GlobalVars.Supportdata.PipeCenter = Nothing
        GlobalVars.Supportdata.PipeDiameter = 0.0
        GlobalVars.Supportdata.PresetPosition = 0.0
        GlobalVars.Supportdata.SpringRate = 0.0
        GlobalVars.Supportdata.Termperature = 0.0
        GlobalVars.Supportdata.WorkingRange = 0.0
        GlobalVars.Supportdata.Xangle = 0.0
        GlobalVars.Supportdata.Xcoor = 0.0
        GlobalVars.Supportdata.Yangle = 0.0
        GlobalVars.Supportdata.Ycoor = 0.0
        GlobalVars.Supportdata.Zangle = 0.0
        GlobalVars.Supportdata.Zcoor = 0.0
        LOG.Logger.LogAndPrint("====================================================================================================================")
        LOG.Logger.LogAndPrint("== Sub ProcessL3D => L3D file to process : '" + filename + "'")
        LOG.Logger.LogAndPrint("====================================================================================================================")

        ' dic maps the column names from a "$*     400" line to their positions, which are used to
        ' split the "$*     410" material lines; it lives only for this file.
        Dim dic As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
        mDicMaterial = New Dictionary(Of String, String)
        ' The whole file is read at once; a missing or unreadable file throws out of this method
        ' and through OpenL3Ds.
        Dim lines() As String = IO.File.ReadAllLines(filename)

        Dim f1 As Integer
        Dim f As Integer = 0
        Dim isPartList As Boolean = False

        ' Every line is checked against every tag below, and a tag is found anywhere in the line.
        ' When several lines set the same field, the last one in the file wins; Load1, for
        ' example, is written by the 090, 104 and 205 tags.
        For f = 0 To lines.Length - 1
            Dim line As String
            line = lines(f)
            LOG.Logger.LogAndPrint("Input line : '" + line + "'")

            f1 = InStr(1, line, "$*     002", vbTextCompare)
            ' Text tags take everything after the first "/". With no "/", InStr returns 0 and Mid
            ' from position 1 keeps the whole trimmed line.
            If f1 > 0 Then
                f1 = InStr(1, line, "/", vbTextCompare)
                GlobalVars.Supportdata.VelvavexDrwNo = Trim(Mid(line, f1 + 1))
            End If
            f1 = InStr(1, line, "$*     003", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, "/", vbTextCompare)
                GlobalVars.Supportdata.HangerMark = Trim(Mid(line, f1 + 1))
            End If
            f1 = InStr(1, line, "$*     004", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, "/", vbTextCompare)
                GlobalVars.Supportdata.CusDrwNo = Trim(Mid(line, f1 + 1))
            End If
            f1 = InStr(1, line, "$*     005", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, "/", vbTextCompare)
                GlobalVars.Supportdata.CalcPoint = Trim(Mid(line, f1 + 1))
            End If
            f1 = InStr(1, line, "$*     090", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load1 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     091", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load2 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     092", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load3 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     093", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load4 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     094", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load5 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     104", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load1 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     105", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load2 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     106", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load3 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     107", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.SpringRate = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     108", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Move1 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     109", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Move2 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     110", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Move3 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     111", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.PresetPosition = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     112", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.PipeDiameter = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     113", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                ' CInt rounds to the nearest integer, with halves going to the even number; 2.5
                ' becomes 2.
                GlobalVars.Supportdata.Insulation = CInt(Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator)))
            End If
            f1 = InStr(1, line, "$*     114", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Termperature = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     115", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.WorkingRange = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     116", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.ForceDeviation = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     117", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load4 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            ' Support configuration 
            f1 = InStr(1, line, "$*     205", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load1 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     206", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load2 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     207", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Load3 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     208", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Move1 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     209", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Move2 = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     212", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.PipeDiameter = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     213", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                ' Convert.ToInt32 on a string accepts only whole numbers, so unlike tag 113 a
                ' value such as "40.5" throws here.
                GlobalVars.Supportdata.Insulation = Convert.ToInt32(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     214", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.Termperature = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     215", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.WorkingRange = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     216", vbTextCompare)
            If f1 > 0 Then
                f1 = InStr(1, line, ":", vbTextCompare)
                GlobalVars.Supportdata.PresetPosition = Convert.ToDouble(Trim(Mid(line, f1 + 1)).Replace(".", DecimalSeparator))
            End If
            f1 = InStr(1, line, "$*     400", vbTextCompare)
            If f1 > 0 Then
                ' f1 is 1-based, so Substring(f1 + 10) starts one character past the ten-character
                ' tag. The remaining words are numbered from 0 in order; a repeated name makes Add
                ' throw.
                Dim s As String() = Split(line.Substring(f1 + 10), " ")
                For Each p As String In s
                    If p <> "" Then
                        dic.Add(p, dic.Count)
                    End If
                Next
            End If

            f1 = InStr(1, line, "$*     410", vbTextCompare)
            If f1 > 0 Then
                ' Material lines are split on "|" and indexed by the positions from the 400 line.
                ' That line must therefore come first and must name Type and Material, or the
                ' dictionary lookup throws.
                Dim s As String() = Split(line.Substring(f1 + 10), "|")
                Dim ptype As String = s(dic("Type")).Trim
                Dim material As String = s(dic("Material")).Trim
                ' Types are keyed by their first six characters unless the rest is exactly "-IP":
                ' "201234-05" is stored as "201234", while "201234-IP" is stored whole. A type
                ' shorter than six characters throws.
                If ptype.Substring(6) <> "-IP" Then
                    ptype = ptype.Substring(0, 6)
                End If
                If mDicMaterial.ContainsKey(ptype) Then
                    ' Two lines that give the same key different materials stop the import of this
                    ' file with an exception.
                    If Not mDicMaterial(ptype).Equals(material) Then
                        Throw New Exception("two identical parts differ in material")
                    End If
                Else
                    mDicMaterial.Add(ptype, material)
                End If
            End If
            f1 = InStr(1, line, "$*     998", vbTextCompare)
            If f1 > 0 Then
                ' Only a three-part version such as "Version: 10.2.1" is accepted; a line that
                ' does not match leaves the current version unchanged.
                Dim pat As String = "Version:\s*(\d+)\.(\d+)\.(\d+)"
                Dim match As Match
                match = Regex.Match(line, pat)
                If match.Success Then
                    Dim major As Integer = match.Groups(1).Value
                    Dim minor As Integer = match.Groups(2).Value
                    Dim patch As Integer = match.Groups(3).Value
                    mL3Dversion = New TypeDefs.L3Dversion(major, minor, patch)
                End If
            End If

            ' Section markers count only at the very start of a line.
            f1 = InStr(1, line, "$*         partslist start", vbTextCompare)
            If 1 = f1 Then isPartList = True

            f1 = InStr(1, line, "$*         partslist end", vbTextCompare)
            If 1 = f1 Then isPartList = False

            ' Declared without an initializer inside the loop, so VB keeps its value from one
            ' iteration to the next; this is what lets the flag span the lines of the global info
            ' block. Adding "= False" would reset it on every line.
            Dim isGlobalInfo As Boolean

            f1 = InStr(1, line, "$*         global info start", vbTextCompare)
            If 1 = f1 Then isGlobalInfo = True

            f1 = InStr(1, line, "$*         global info end", vbTextCompare)
            If 1 = f1 Then isGlobalInfo = False

            ' A "$*" at position 1 marks a tag or comment line that carries no data. One found
            ' later in the line only raises a warning, and that line is not read as data. Lines
            ' without "$*" are data.
            f1 = InStr(1, line, "$*", vbTextCompare)
            If f1 > 1 Then ' found alpha string not in first position
                MsgBox(LOC.Translate("albl_comment_sign_found_not_at_the_beginning_of_the_line"), MsgBoxStyle.SystemModal)
            ElseIf f1 < 1 Then
                ' string doesn't begin with alpha character, check for numeric start (length and weight)
                If isGlobalInfo Then
                    If Trim(line) <> "" Then
                        ' Each data line in the global info block, except one starting with
                        ' "Height ", is read as nine numbers in the order below. Whatever follows
                        ' them becomes the hanger mark and replaces any "$*     003" value; a
                        ' later such line overwrites an earlier one.
                        If 1 <> InStr(1, line, "Height ", vbTextCompare) Then
                            '  Kopfdaten bearbeiten 
                            GetFirstDoubleInStr(line, GlobalVars.Supportdata.height)            ' 3856.000
                            GetFirstDoubleInStr(line, GlobalVars.Supportdata.breiteEingabe)     ' 840.000
                            GetFirstDoubleInStr(line, GlobalVars.Supportdata.breiteDB)          '600.000
                            GetFirstDoubleInStr(line, GlobalVars.Supportdata.Xcoor)             '-14955.000
                            GetFirstDoubleInStr(line, GlobalVars.Supportdata.Xangle)            '90
                            GetFirstDoubleInStr(line, GlobalVars.Supportdata.Ycoor)             '0.000
                            GetFirstDoubleInStr(line, GlobalVars.Supportdata.Yangle)            '0.000
                            GetFirstDoubleInStr(line, GlobalVars.Supportdata.Zcoor)             '0.000
                            GetFirstDoubleInStr(line, GlobalVars.Supportdata.Zangle)            '0
                            ' Zangle auf rechts drehend umdrehen, da wir im LH-System sind 
                            GlobalVars.Supportdata.Zangle = -GlobalVars.Supportdata.Zangle
                            ' line now holds only the text left after the nine numbers, which may
                            ' be empty.
                            GlobalVars.Supportdata.HangerMark = line
                        End If
                    End If
                Else
                    If isPartList Then
                        ' Blank lines inside the parts list are skipped, so they can never become
                        ' the header row.
                        If Trim(line) <> "" Then
                            'Listendaten bearbeiten vorbereiten
                            ReadPartListData(line)
                        End If
                    End If
                End If
            End If
        Next

        'Listendaten bearbeiten 
        If ListPartData Is Nothing OrElse ListPartData.Count < 1 Then
            ' With no part rows the file is abandoned before any model access. This covers a
            ' missing parts list as well as one that holds only a header row.
            Dim msg As String
            msg = LOC.Translate("albl_NoPartsFoundAbortingL3DFileProcessing")
            '
            LOG.Logger.LogAndPrint(msg)
            MsgBox(msg, vbCritical + vbSystemModal)
            Exit Sub
        End If
        '
        LOG.Logger.LogAndPrint("Support data")
        LOG.Logger.LogAndPrint("")
        LOG.Logger.LogAndPrint("height        : " & GlobalVars.Supportdata.height)
        LOG.Logger.LogAndPrint("breiteEingabe : " & GlobalVars.Supportdata.breiteEingabe)
        LOG.Logger.LogAndPrint("breiteDB      : " & GlobalVars.Supportdata.breiteDB)
        LOG.Logger.LogAndPrint("Xcoor         : " & GlobalVars.Supportdata.Xcoor)
        LOG.Logger.LogAndPrint("Xangle        : " & GlobalVars.Supportdata.Xangle)
        LOG.Logger.LogAndPrint("Ycoor         : " & GlobalVars.Supportdata.Ycoor)
        LOG.Logger.LogAndPrint("Yangle        : " & GlobalVars.Supportdata.Yangle)
        LOG.Logger.LogAndPrint("Zcoor         : " & GlobalVars.Supportdata.Zcoor)
        LOG.Logger.LogAndPrint("Zangle        : " & GlobalVars.Supportdata.Zangle)
        LOG.Logger.LogAndPrint("Hangermark    : " + GlobalVars.Supportdata.HangerMark)
        LOG.Logger.LogAndPrint("VELVAVEX drw n°  : " + GlobalVars.Supportdata.VelvavexDrwNo)


        LOG.Logger.LogAndPrint("=========================================================================================================")
        LOG.Logger.LogAndPrint("====                                            part list                                         =======")
        LOG.Logger.LogAndPrint("=========================================================================================================")
        ' Column widths for the log table; the same format writes each part row in the loop below.
        Dim fmt As String = "{0,12} {1,3} {2,5} {3,10} {4,8} {5,5} {6,9} {7,9} {8,9} {9,9} {10,5} {11,9}"
        LOG.Logger.LogAndPrint(String.Format(fmt, "Type", "Ori", "Rot90", "Ori_Bottom", "E_DIM", "Pipe", "Width", "Xoff", "Yoff", "Zoff", "TopCon", "Material"))

        ' L3D-unit connection insert

        GlobalVars.insertPartManual = False
        GlobalVars.LiHoehendiff = GlobalVars.Supportdata.height

        Dim hangermark As String

        If My.ApplicationSettings.Show_Hangermark Then
            hangermark = Trim(GlobalVars.Supportdata.HangerMark)
            If hangermark = "" Then hangermark = Trim(GlobalVars.Supportdata.VelvavexDrwNo)
            If hangermark = "" Then hangermark = LOC.Translate("albl_NO_HANGER_MARK_SPECIFIED")
        End If


        ' Insertion needs a working Tekla Structures connection and an open model; otherwise a
        ' message is shown and nothing is inserted.
        Dim model As TSM.Model = New TSM.Model()
        If model.GetConnectionStatus() Then
            Dim mi As TSM.ModelInfo = model.GetInfo()
            If mi.ModelName.Length > 0 Then

                ' All support values and parts go onto one component; the attributes are set
                ' before Insert so they are part of the inserted object.
                Dim aComp As TSM.Component = New TSM.Component
                aComp.Name = "VelveLio"
                aComp.Number = -100000
                aComp.SetAttribute("Catalog", strCatalog)
                aComp.SetAttribute("HangerMarkNumber", GlobalVars.Supportdata.HangerMark)
                aComp.SetAttribute("CustomerDrwNumber", GlobalVars.Supportdata.CusDrwNo)
                aComp.SetAttribute("VelvavexDrwNumber", GlobalVars.Supportdata.VelvavexDrwNo)
                aComp.SetAttribute("CalcPoint", GlobalVars.Supportdata.CalcPoint)
                aComp.SetAttribute("Load1", GlobalVars.Supportdata.Load1)
                aComp.SetAttribute("Load2", GlobalVars.Supportdata.Load2)
                aComp.SetAttribute("Load3", GlobalVars.Supportdata.Load3)
                aComp.SetAttribute("Load4", GlobalVars.Supportdata.Load4)
                aComp.SetAttribute("Load5", GlobalVars.Supportdata.Load5)
                aComp.SetAttribute("PipeDiameter", GlobalVars.Supportdata.PipeDiameter)
                aComp.SetAttribute("Insulation", GlobalVars.Supportdata.Insulation)
                aComp.SetAttribute("Temperature", GlobalVars.Supportdata.Termperature)
                aComp.SetAttribute("Move1", GlobalVars.Supportdata.Move1)
                aComp.SetAttribute("Move2", GlobalVars.Supportdata.Move2)
                aComp.SetAttribute("Move3", GlobalVars.Supportdata.Move3)
                aComp.SetAttribute("WorkingRange", GlobalVars.Supportdata.WorkingRange)
                aComp.SetAttribute("ForceDeviation", GlobalVars.Supportdata.ForceDeviation)
                aComp.SetAttribute("PresetPosition", GlobalVars.Supportdata.PresetPosition)

                Dim ipart As Integer = 0

                For Each pd As TypeDefs.TPartListData In ListPartData

                    LOG.Logger.LogAndPrint(String.Format(fmt, pd.Type, pd.Ori, pd.Rot90, pd.Ori_Bottom, pd.E_DIM, pd.Pipe, pd.Width, pd.Xoff, pd.Yoff, pd.Zoff, pd.TopCon, pd.Material))

                    ' A failing attribute is shown and the loop moves on. ipart still advances, so
                    ' later parts keep prefixes that match their list position.
                    Try
                        '  Hänger outputten
                        Dim key As String = String.Format("P{0:00}_", ipart + 1)
                        aComp.SetAttribute(key & "PartNumber", pd.Type)
                        aComp.SetAttribute(key & "Edim", CType(pd.E_DIM, Double))

                        ' TSM: L3D blocking position (L3D: 63-Blocking position) 0= oberer, 2= unterer Anschlage 
                        aComp.SetAttribute(key & "BlockPos", 0.0)
                        ' Every part gets the same width, the global breiteEingabe from the info
                        ' block, not the row's own Width value.
                        aComp.SetAttribute(key & "Width", CType(GlobalVars.Supportdata.breiteEingabe, Double)) '  Unterkonstruktion: Länge des Plattenkörpers
                        aComp.SetAttribute(key & "Rot90", pd.Rot90)
                        aComp.SetAttribute(key & "Ori", pd.Ori)
                        aComp.SetAttribute(key & "pipe", CType(pd.Pipe, Double))
                        aComp.SetAttribute(key & "Xoff", CType(pd.Xoff, Double))
                        aComp.SetAttribute(key & "Yoff", CType(pd.Yoff, Double))
                        ' Zoff is written with its sign reversed.
                        aComp.SetAttribute(key & "Zoff", CType(-pd.Zoff, Double))
                        aComp.SetAttribute(key & "BotCon", Convert.ToInt32(pd.BotCon))
                        aComp.SetAttribute(key & "Material", pd.Material)

                    Catch ex As Exception
                        LOG.Logger.ShowExceptionMessage(ex)
                    End Try
                    ipart += 1
                Next

                ' This is the inputposition of the main part

                Dim comptemp As TSM.ComponentInput = New TSM.ComponentInput()

                ' The component is inserted at the model origin and only then rotated and moved.
                ' The rotation therefore turns it about the origin's Z axis before the move places
                ' it at its coordinates.
                Dim origin As Tekla.Structures.Geometry3d.Point = New Tekla.Structures.Geometry3d.Point(0, 0, 0)
                comptemp.AddOneInputPosition(origin)
                aComp.SetComponentInput(comptemp)

                Try
                    If aComp.Insert Then
                        ' Zangle is in degrees, already negated after parsing, and is converted to
                        ' radians, so 90 becomes π/2. The move adds height to Zcoor. Changes are
                        ' committed only after a successful insert.
                        TransformObjFuncs.RotateObjectAboutZ(aComp, GlobalVars.Supportdata.Zangle * (Math.PI / 180))
                        TransformObjFuncs.MoveObject(aComp, GlobalVars.Supportdata.Xcoor, GlobalVars.Supportdata.Ycoor, GlobalVars.Supportdata.Zcoor + GlobalVars.Supportdata.height)
                        model.CommitChanges()
                    Else
                        MsgBox(LOC.Translate("albl_SupportNotInserted"), MsgBoxStyle.SystemModal)
                    End If
                Catch e1 As Exception
                    MsgBox(e1.Message, MsgBoxStyle.SystemModal)
                End Try

            Else
                MsgBox(LOC.Translate("albl_AbortProgram") + vbCrLf + LOC.Translate("albl_ModelNotOpen"))

            End If

        Else
            MsgBox(LOC.Translate("albl_ProgramAbort") + " : " + LOC.Translate("albl_NoConnectionToTekla"), MsgBoxStyle.SystemModal)
        End If

        LOG.Logger.LogAndPrint("====================================================================================================================")
        LOG.Logger.LogAndPrint("==                                             End of Sub ProcessL3D                                              ==")
        LOG.Logger.LogAndPrint("====================================================================================================================")

    End Sub

End Module
