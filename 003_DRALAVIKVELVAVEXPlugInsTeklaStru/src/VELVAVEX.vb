' Connects a Tekla Structures model to an external COM support calculator, whose ProgIDs are built
' from a catalog string, and turns the support it generates into a model component. CreateSupport
' asks the user to pick an existing VelveLio component or a pipe, and then a support beam. From
' the picked geometry it derives a pipe center, a connection point and a support direction, and
' hands them to RunVelvavex. RunVelvavex fills the COM input objects, starts a thread that brings
' the calculator window forward and calls GenerateSupport. It then copies the returned loads,
' movements and per-part data into attributes of a new component, inserts it at the origin and
' copies it into the support's own coordinate system. A picked VelveLio component is deleted and
' the model committed only after that insert succeeds.
Imports DRALAVIK.Utilities.Logging
Imports DRALAVIK.Utilities.Localization
Imports System.Threading
Imports System.Windows.Forms
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Model.UI
''' <summary>
''' Every method and the property are Shared, so callers use the class without creating an instance.
''' </summary>
Public Class VELVAVEX
    ''' <summary>
    ''' Win32 imports used only by ShowPreviousInstance, to restore a minimized window and bring it
    ''' to the foreground.
    ''' </summary>
    Private Declare Auto Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Long
    Private Declare Auto Function IsIconic Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function ShowWindow Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nCmdShow As Int32) As Boolean
    ''' <summary>
    ''' The nCmdShow value passed to ShowWindow to restore a minimized window to its previous size
    ''' and position.
    ''' </summary>
    Private Const SW_RESTORE As Integer = 9
    Private width As Double
    Private Trapeze2Zoffset As Double
    Private PipeKind As String = "" '"H" = horizontal pipe, "V" = vertical pipe - still not cleared to what this parameter is really needed
    ' the "fahnen" support should not be used for ceiling mount (support to support and "H" = horizontal pipe)
    Public Const Piover180 As Double = Math.PI / 180
    ''' <summary>
    ''' Multiplying an angle in radians by this gives degrees; for example, Math.PI / 2 gives 90.
    ''' </summary>
    Public Const _180overPi As Double = 180 / Math.PI

    Protected Shared Sub MoveObject(ByVal TeklaPart As ModelObject, ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Dim moveVector As Vector = New Vector(x, y, z)
        ' Translates the object by the vector (x, y, z) through the Tekla Operation helper.
        Operations.Operation.MoveObject(TeklaPart, moveVector)
    End Sub

    'assume rotation around the origin
    Protected Shared Sub RotateObjectAboutX(ByRef mo As ModelObject, ByVal angle As Double)
        ' The angle is passed unchanged to MatrixFactory.Rotate, so it must be in whatever unit
        ' that factory expects.
        RotateObject(mo, angle, New Point(0, 0, 0), New Vector(1, 0, 0))
    End Sub

    Protected Shared Sub RotateObjectAboutZ(ByRef mo As ModelObject, ByVal angle As Double)
        RotateObject(mo, angle, New Point(0, 0, 0), New Vector(0, 0, 1))
    End Sub

    ''' <summary>
    ''' Rotates by copying rather than by changing the object, so the caller's reference is replaced
    ''' with the copy when the copy succeeds.
    ''' </summary>
    Protected Shared Sub RotateObject(ByRef mo As ModelObject, ByVal angle As Double, ByVal RotPoint As Point, ByVal RotAxis As Vector)
        Dim tModel As New Model
        ' Without a live model connection nothing is done and mo is returned unchanged.
        If (tModel.GetConnectionStatus() = True) Then

            Dim mRotate As Matrix = MatrixFactory.Rotate(angle, RotAxis)

            ' Transforming the unit X and Y points gives the rotated directions of the two axes
            ' that define the copied coordinate system.
            Dim p1 As Point = New Point(1, 0, 0)
            Dim p2 As Point = New Point(0, 1, 0)
            Dim p1_p2 As Point = mRotate.Transform(p1)
            Dim p2_p2 As Point = mRotate.Transform(p2)

            ' The shift by RotPoint is undone again when the axis vectors are formed below, so
            ' both systems keep unit axes and differ only by the rotation about RotAxis through
            ' RotPoint.
            p1 = p1 + RotPoint
            p2 = p2 + RotPoint
            p1_p2 = p1_p2 + RotPoint
            p2_p2 = p2_p2 + RotPoint

            Dim origCoordinateSystem As New CoordinateSystem(RotPoint, New Vector(p1 - RotPoint), New Vector(p2 - RotPoint))
            Dim copiedCoordinateSystem As New CoordinateSystem(RotPoint, New Vector(p1_p2 - RotPoint), New Vector(p2_p2 - RotPoint))

            Dim cp As ModelObject
            ' CopyObject maps the object from the original system into the rotated one, which
            ' places a copy turned by angle about RotAxis through RotPoint.
            cp = Operations.Operation.CopyObject(mo, origCoordinateSystem, copiedCoordinateSystem)
            ' When the copy fails, the original is kept and mo is not reassigned. Otherwise the
            ' original is deleted, and callers must continue with the ByRef value because their
            ' old reference now points to a deleted object.
            If (Not cp Is Nothing) Then
                mo.Delete()
                mo = cp
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the user-facing configuration numbers 1 to 5 to the numbers sent to the calculator. Any
    ''' result other than 0 comes from one of two fixed tables chosen by PipeKind.
    ''' </summary>
    Protected Shared Function TranslateConfigNo(ByVal ConfigNo As Integer, ByVal PipeKind As String)
        Dim CurMeth As String = System.Reflection.MethodInfo.GetCurrentMethod().Name
        Dim CurClass As String = System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName
        Logger.LogAndPrint(CurClass & "." & CurMeth & " started")
        ' The comparison is case-sensitive, so "v" and any other value except exactly "V" use the
        ' horizontal table.
        If PipeKind = "V" Then
            If ConfigNo = 5 Then
                Return 35
            ElseIf ConfigNo = 4 Then
                Return 32
            Else
                ' In the vertical table only 4 and 5 are valid; anything else, for example 1, is
                ' logged and mapped to 0, and RunVelvavex passes that 0 to the calculator
                ' unchanged.
                Logger.LogAndPrint(String.Format(Translator.Translate("albl_ConfigNoOutOfRange"), Translator.Translate("albl_AllowedVertConfigNos"), ConfigNo.ToString()))
                Return 0
            End If
        Else
            ' Horizontal table: 1 to 13, 2 to 30, 3 to 29, 4 to 2, 5 to 17.
            If ConfigNo = 5 Then
                Return 17
            ElseIf ConfigNo = 4 Then
                Return 2
            ElseIf ConfigNo = 3 Then
                Return 29
            ElseIf ConfigNo = 2 Then
                Return 30
            ElseIf ConfigNo = 1 Then
                Return 13
            Else
                Logger.LogAndPrint(String.Format(Translator.Translate("albl_ConfigNoOutOfRange"), Translator.Translate("albl_AllowedHoriConfigNos"), ConfigNo.ToString()))
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs on a separate thread started by RunVelvavex just before the calculator is driven. All
    ''' exceptions are caught and logged here, so a failure on this thread does not reach the
    ''' process.
    ''' </summary>
    Private Shared Sub BringVelvavexWindowToFront(ByVal param As Object)
        ' For example, catalog "2016" searches for "velvavex2016ole", and "2020" searches for
        ' "licadv10".
        Dim strCatalog As String = CType(param, String)
        ' The process name is lower-cased before the Contains test, so the match ignores the case
        ' of the running process name but not of strCatalog.
        Dim pname As String = "velvavex" + strCatalog + "ole"
        If strCatalog = "2020" Then
            pname = "licadv10"
        End If
        Try
            ' The process list is read once, after a 500 ms wait; a window that appears later is
            ' not brought forward.
            Thread.Sleep(500)
            Dim prcs() As Process = Process.GetProcesses()
            Dim iter As Process
            For Each iter In prcs
                ' Every process whose name contains pname is brought forward, not just the first
                ' one.
                If iter.ProcessName.ToLower.Contains(pname) Then
                    ShowPreviousInstance(iter.MainWindowHandle)
                End If
            Next
        Catch ex As Exception
            Logger.LogAndPrint(ex)
        End Try
    End Sub

    'detects window state   (minimized or use other instance)
    Private Shared Function ShowPreviousInstance(ByVal handle As IntPtr) As Boolean
        ' A zero handle means the process has no main window, so nothing is done and False is
        ' returned.
        If handle.ToInt32 <> IntPtr.Zero.ToInt32 Then
            Try
                ' Only a minimized window is restored before SetForegroundWindow is called; a
                ' window that is already open is just brought to the front.
                If IsIconic(handle) Then
                    ShowWindow(handle, SW_RESTORE)
                End If
                SetForegroundWindow(handle)
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    '''<param name="PipeKind"> "H"= horizontal Pipe assumed, "V" = vertical Pipe assumed</param>
    Protected Shared Sub RunVelvavex(ByVal strCatalog As String, ByVal sHangerMarkNo As String, ByVal sVelvavexDrwNo As String, ByVal ConfigNo As Integer, ByVal PipeCenter As Point, _
                                  ByVal SupportOrientation As Vector, ByVal ConPoint As Point, ByVal ConPointNormal As Vector, ByVal ConPoint2 As Point, ByVal ConPoint2Normal As Vector, _
                                  ByVal PipeDiameter As Double, ByVal Trapeze2Zoffset As Double, ByVal width As Double, ByVal PipeKind As String, ByVal pickedVelveLio As Component)
        ' Sends one support request to the calculator and builds a VelveLio component from the
        ' answer. Several parameters, such as ConPointNormal and ConPoint2Normal, are accepted but
        ' not read in the body.
        Dim CurMeth As String = System.Reflection.MethodInfo.GetCurrentMethod().Name
        Dim CurClass As String = System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName
        Logger.LogAndPrint(CurClass & "." & CurMeth & " started")
        Dim oVelvavexApp As Object = Nothing
        Dim oConPointCollection As Object = Nothing
        Dim oElemCur As Object = Nothing
        Dim oPipe As Object = Nothing
        Dim oSingleSupport As Object = Nothing
        Dim oSupport As Object = Nothing
        Dim ini As Object = Nothing
        Dim distance As Double

        ' The result is kept in distance, which the rest of the method does not read.
        distance = UnitConverter.MM2AcadUnits(Nothing)

        Try
            ' Every ProgID is built as "velvavex" + strCatalog + class name. For example, catalog
            ' "2016" gives "velvavex2016.ConnectionPointCollection". This first CreateObject fails
            ' when that server is not registered, and the method then stops before anything else
            ' is created.
            oConPointCollection = CreateObject("velvavex" + strCatalog + ".ConnectionPointCollection")
        Catch ex As Exception
            Logger.LogAndPrint(ex)

            ' This early exit comes before the Try/Finally below, so no COM release runs; no other
            ' COM object has been created at this point.
            MsgBox(Translator.Translate("albl_VelvavexNotInstalled"), MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
            Exit Sub
        End Try

        ' ConfigNo 4 sends two building connection points in order of increasing Y, and with equal
        ' Y ConPoint2 goes first; every other ConfigNo sends ConPoint alone. For example,
        ' ConPoint.Y = 100 and ConPoint2.Y = 300 add ConPoint first. These Add calls are outside
        ' any Try, so a COM error here propagates to the caller.
        If ConfigNo = 4 Then     ' use coord system positioned in centerline intersection (no need to rotate coord system) - through wall design, connected via two lbracket cents
            Dim ConPt1 As Point, ConPt2 As Point, ConPt3 As Point
            Dim PipeOrientation As Vector
            Dim PipeOrientation_temp As Vector
            Dim PipexDirection_Pipe As Vector
            PipeOrientation = SupportOrientation
            PipeOrientation_temp = New Vector(0, 0, 1)
            PipexDirection_Pipe = PipeOrientation_temp.Cross(PipeOrientation)
            ConPt1 = PipeCenter
            ConPt2 = ConPoint
            ConPt3 = ConPoint2
            If ConPt2.Y < ConPt3.Y Then 'the upper connection point is at the pipe counterside and gets the same handling as the Z_TOP_CONNECTION_POINT in the "fahne" stuff
                oConPointCollection.Add(ConPoint.X, ConPoint.Y, ConPoint.Z)
                oConPointCollection.Add(ConPoint2.X, ConPoint2.Y, ConPoint2.Z)
            Else    'the upper connection point is at the same pipe side as the single point which points back to the girder
                oConPointCollection.Add(ConPoint2.X, ConPoint2.Y, ConPoint2.Z)
                oConPointCollection.Add(ConPoint.X, ConPoint.Y, ConPoint.Z)
            End If
        Else
            oConPointCollection.Add(ConPoint.X, ConPoint.Y, ConPoint.Z)
        End If

        Try
            Dim ConfigurationNumber As Integer

            '<param name="ConfigurationNumber">1)= horizontal Pipe assumed  100 = W horizontal direction, 101 = W_L horizontal direction,
            '                             102 = M horizontal, 103 = M_L horizontal, 104 = W- adjustment, 105 = extra without length data exchange,
            '                             200 = trapeze support, 205 = extra without length data exchange,
            '                             202 = girder enforcement beam between horizontal girders,
            ' set ConfigurationNumber according to Horizontal or Vertical trapeze configuration setup
            ConfigurationNumber = TranslateConfigNo(ConfigNo, PipeKind)


            ' All later ProgIDs use the same catalog prefix, so every object is created from the
            ' same server version; each one is released in the Finally block.
            oVelvavexApp = CreateObject("velvavex" + strCatalog + ".Application")
            oPipe = CreateObject("velvavex" + strCatalog + ".Pipe")

            'assume that velvavex pipe coordinate system is always left-handed
            oPipe.X = PipeCenter.X
            ' The pipe position is passed in model coordinates without any unit conversion.
            oPipe.Y = PipeCenter.Y
            oPipe.Z = PipeCenter.Z

            Dim SupportOrientationInner As Vector

            Dim PipexDirection_Pipe As Vector
            Dim PipeyDirection_Pipe As Vector

            SupportOrientationInner = SupportOrientation

            ' With SupportOrientation (1,0,0), Z cross S gives (0,1,0), and S cross (0,1,0) gives
            ' (0,0,1). The horizontal pipe axes are then the global axes.
            PipexDirection_Pipe = New Vector(0, 0, 1).Cross(SupportOrientationInner)
            PipeyDirection_Pipe = SupportOrientationInner.Cross(PipexDirection_Pipe)

            ' For a vertical pipe the axes are fixed, X = (0,0,1), Y = (0,1,0), Z = (-1,0,0),
            ' whatever SupportOrientation holds.
            If PipeKind = "V" Then
                oPipe.Orientation.xDir.X = 0
                oPipe.Orientation.xDir.Y = 0
                oPipe.Orientation.xDir.Z = 1
                oPipe.Orientation.yDir.X = 0
                oPipe.Orientation.yDir.Y = 1
                oPipe.Orientation.yDir.Z = 0
                oPipe.Orientation.zDir.X = -1
                oPipe.Orientation.zDir.Y = 0
                oPipe.Orientation.zDir.Z = 0
            Else
                ' If SupportOrientation is parallel to Z, both cross products are zero vectors, so
                ' the Y and Z directions sent here are zero.
                oPipe.Orientation.xDir.X = SupportOrientationInner.X
                oPipe.Orientation.xDir.Y = SupportOrientationInner.Y
                oPipe.Orientation.xDir.Z = SupportOrientationInner.Z
                oPipe.Orientation.yDir.X = PipexDirection_Pipe.X
                oPipe.Orientation.yDir.Y = PipexDirection_Pipe.Y
                oPipe.Orientation.yDir.Z = PipexDirection_Pipe.Z
                oPipe.Orientation.zDir.X = PipeyDirection_Pipe.X
                oPipe.Orientation.zDir.Y = PipeyDirection_Pipe.Y
                oPipe.Orientation.zDir.Z = PipeyDirection_Pipe.Z
            End If

            ' Load, insulation, temperature and movement are left empty, so the calculator
            ' supplies them.
            oPipe.Load = Nothing
            oPipe.IsHotLoad = True
            oPipe.Diameter = PipeDiameter


            'for now values from velvavex catalogue
            oPipe.Insulation = Nothing
            oPipe.Temperature = Nothing

            oPipe.Movement.X = Nothing
            oPipe.Movement.Y = Nothing
            oPipe.Movement.Z = Nothing

            Dim ReportPath As String = ""

            ' The thread is started before GenerateSupport, so its 500 ms wait overlaps the
            ' calculator call on this thread.
            Dim t As New Thread(AddressOf BringVelvavexWindowToFront)
            t.Start(strCatalog)

            oSingleSupport = CreateObject("velvavex" + strCatalog + ".SupportInputData")
            oSingleSupport.HangerMarkNo = sHangerMarkNo
            oSingleSupport.VelvavexDrwNo = sVelvavexDrwNo
            oSingleSupport.CustomerDrwNo = ReportPath

            ' This may be 0 when TranslateConfigNo found no mapping.
            oSingleSupport.ConfigurationNumber = ConfigurationNumber
            oSingleSupport.BuildingConnectionPoints = oConPointCollection
            oSingleSupport.Pipe = oPipe

            oSingleSupport.Trapeze2ZOffset = Trapeze2Zoffset

            'Set support X, Y and Z direction settings
            ini = CreateObject("velvavex" + strCatalog + ".Point")
            ' The support X direction is the same vector that set the pipe orientation in the
            ' horizontal case.
            ini.X = SupportOrientation.X
            ini.Y = SupportOrientation.Y
            ini.Z = SupportOrientation.Z
            oSingleSupport.SupportxDirection = ini

            ' When GenerateSupport returns Nothing, nothing is inserted and no message is shown;
            ' the Finally block still releases the COM objects.
            oSupport = oVelvavexApp.GenerateSupport(oSingleSupport)

            If oSupport Is Nothing = False Then
                ' SWL_Dim starts at the support height and is capped by the sum of the part E
                ' dimensions. Example: height 500 and E dimensions 120, 200 and 150 sum to 470, so
                ' SWL_Dim becomes 470.
                Dim SWL_Dim As Double = oSupport.Height

                Dim edim_accu As Double = 0.0
                ' Each pass overwrites oElemCur, so only the last part's COM reference is held
                ' when the Finally block releases it.
                For partIndex As Object = 0 To oSupport.PartList.ItemCount - 1
                    oElemCur = oSupport.PartList.Item(partIndex)
                    edim_accu = edim_accu + oElemCur.E_Dim
                Next

                If Math.Abs(SWL_Dim) > Math.Abs(edim_accu) Then
                    SWL_Dim = edim_accu
                End If

                Try
                    ' Reading back the pipe and connection points is for logging only. A failure
                    ' here is logged and the method continues with the component build.
                    PipeCenter = New Point(oSupport.Pipe.X, oSupport.Pipe.Y, oSupport.Pipe.Z)
                    Dim ind As Integer
                    ' With an ItemCount of 0 the upper bound is -1, which gives an empty array,
                    ' and the loop below does not run.
                    Dim BuildingConnectionPoints(oSupport.BuildingConnectionPoints.ItemCount - 1) As Point
                    Logger.LogAndPrint("PipeCenter = " & PipeCenter.ToString)
                    Logger.LogAndPrint("oSupport.BuildingConnectionPoints.ItemCount = " & oSupport.BuildingConnectionPoints.ItemCount.ToString)
                    For ind = 0 To oSupport.BuildingConnectionPoints.ItemCount - 1
                        BuildingConnectionPoints(ind) = New Point(oSupport.BuildingConnectionPoints.Item(ind).X, oSupport.BuildingConnectionPoints.Item(ind).Y, oSupport.BuildingConnectionPoints.Item(ind).Z)
                        Logger.LogAndPrint("ConnectionPoints(" & ind.ToString & ") = " & BuildingConnectionPoints(ind).ToString)
                    Next

                Catch ex As Exception
                    Logger.LogAndPrint(ex)
                End Try

                Dim sFormat As String
                ' Right-aligned column widths for the part-list log lines; the header and each row
                ' below use the same format.
                sFormat = "{0,12} {1,3} {2,5} {3,10} {4,8} {5,5} {6,9} {7,9} {8,9} {9,9} {10,5}"
                Logger.LogAndPrint("================================================================================================")
                Logger.LogAndPrint("====                                   part list                                         =======")
                Logger.LogAndPrint("================================================================================================")
                Logger.LogAndPrint(String.Format(sFormat, "Typ", "Ori", "Rot90", "Ori_Bottom", "E_DIM", "Pipe", "Width", "Xoff", "Yoff", "zoff", "topCon"))

                ' These checks come after the calculator has finished, so an Exit Sub here drops
                ' its result. The Finally block still releases the COM objects.
                Dim myModel As Model = New Model
                If Not myModel.GetConnectionStatus Then
                    MsgBox(Translator.Translate("albl_AbortProgram") + vbCrLf + Translator.Translate("albl_NoConnectionToTekla"), MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                Dim ctsmodelinfo As Tekla.Structures.Model.ModelInfo = myModel.GetInfo()
                If ctsmodelinfo.ModelName.Length = 0 Then
                    MsgBox(Translator.Translate("albl_AbortProgram") + vbCrLf + Translator.Translate("albl_ModelNotOpen"), MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                Dim oSupportType As System.Type
                oSupportType = oSupport.GetType
                ' Name "VelveLio" is what CreateSupport checks to recognise a support the user
                ' picks again, and the hanger mark and drawing attributes set below are what it
                ' reads back.
                Dim tk_new_supportComponent As Tekla.Structures.Model.Component = New Tekla.Structures.Model.Component
                tk_new_supportComponent.Name = "VelveLio"
                tk_new_supportComponent.Number = -100000
                tk_new_supportComponent.SetAttribute("Catalog", strCatalog)

                tk_new_supportComponent.SetAttribute("HangerMarkNumber", Convert.ToString(oSupport.HangerMarkNo))
                tk_new_supportComponent.SetAttribute("CustomerDrwNumber", Convert.ToString(oSupport.CustomerDrawingNumber))
                tk_new_supportComponent.SetAttribute("VelvavexDrwNumber", Convert.ToString(oSupport.VelvavexDrwNo))
                ' The returned configuration number picks which load and movement fields are
                ' copied. For example, a value of 200 takes the static load branch, while 13 takes
                ' the dynamic branch with only three loads and two movements.
                Dim ConfigurationNumber_CheckRange As Integer = Convert.ToInt32(oSupport.ConfigurationNumber)
                If (ConfigurationNumber_CheckRange >= 100) And (ConfigurationNumber_CheckRange < 300) Then
                    tk_new_supportComponent.SetAttribute("Load1", Convert.ToDouble(oSupport.InputLoad))
                    tk_new_supportComponent.SetAttribute("Load2", Convert.ToDouble(oSupport.HotLoad))
                    tk_new_supportComponent.SetAttribute("Load3", Convert.ToDouble(oSupport.ColdLoad))
                    tk_new_supportComponent.SetAttribute("Load4", Convert.ToDouble(oSupport.PresetLoad))
                    ' Load5 is written only when reflection finds a public field named HydroLoad
                    ' on the runtime type of the returned object.
                    If oSupportType.GetField("HydroLoad") Is Nothing = False Then 'hydro load only for CH Condens and Unterhang support available => other switch-case here....
                        tk_new_supportComponent.SetAttribute("Load5", Convert.ToDouble(oSupport.HydroLoad))
                    End If

                    tk_new_supportComponent.SetAttribute("Move1", Convert.ToDouble(oSupport.Pipe.Movement.X))
                    tk_new_supportComponent.SetAttribute("Move2", Convert.ToDouble(oSupport.Pipe.Movement.Y))
                    tk_new_supportComponent.SetAttribute("Move3", Convert.ToDouble(oSupport.Pipe.Movement.Z))
                Else
                    tk_new_supportComponent.SetAttribute("Load1", Convert.ToDouble(oSupport.DYN_LOAD_Hnormal))
                    tk_new_supportComponent.SetAttribute("Load2", Convert.ToDouble(oSupport.DYN_LOAD_Hfaulted))
                    tk_new_supportComponent.SetAttribute("Load3", Convert.ToDouble(oSupport.DYN_LOAD_Hemergency))

                    tk_new_supportComponent.SetAttribute("Move1", Convert.ToDouble(oSupport.DYN_WEG_POS))
                    tk_new_supportComponent.SetAttribute("Move2", Convert.ToDouble(oSupport.DYN_WEG_NEG))
                End If

                tk_new_supportComponent.SetAttribute("PipeDiameter", Convert.ToDouble(oSupport.Pipe.Diameter))
                tk_new_supportComponent.SetAttribute("Insulation", Convert.ToInt32(oSupport.Pipe.Insulation))
                tk_new_supportComponent.SetAttribute("Temperature", Convert.ToDouble(oSupport.Pipe.Temperature))
                ' WorkingRange is copied under the same reflection check; the other attributes
                ' below are read without a check, so a missing member throws into the outer Try.
                If oSupportType.GetField("WorkingRange") Is Nothing = False Then
                    tk_new_supportComponent.SetAttribute("WorkingRange", Convert.ToDouble(oSupport.WorkingRange))
                End If
                tk_new_supportComponent.SetAttribute("ForceDeviation", Convert.ToDouble(oSupport.ForceDeviation))
                tk_new_supportComponent.SetAttribute("PresetPosition", Convert.ToDouble(oSupport.PresetPosition))


                Dim oElem As Object
                ' Logs each part and stores its data under numbered attribute names, so the
                ' component holds one attribute group per part.
                For partIndex As Object = 0 To oSupport.PartList.ItemCount - 1
                    oElem = oSupport.PartList.Item(partIndex)
                    Logger.LogAndPrint(String.Format(sFormat, oElem.PartNo, oElem.L3D_KIPP, oElem.L3D_DREH90, "XXX", oElem.E_Dim, oSupport.Pipe.Diameter, oSupport.Width, oElem.L3D_X, oElem.L3D_Y, oElem.L3D_Z, "AAAA"))

                    'This code is for attaching user-defined properties to the tekla component
                    Try
                        Dim prefix As String
                        ' The prefix is one-based and two-digit: part index 0 gives "P01_" and
                        ' index 11 gives "P12_".
                        prefix = String.Format("P{0:00}_", partIndex + 1)
                        tk_new_supportComponent.SetAttribute(prefix + "PartNumber", Convert.ToString(oElem.PartNo))
                        tk_new_supportComponent.SetAttribute(prefix + "Edim", Convert.ToDouble(oElem.E_Dim))
                        tk_new_supportComponent.SetAttribute(prefix + "BlockPos", 0.0)
                        tk_new_supportComponent.SetAttribute(prefix + "Width", Convert.ToDouble(oSupport.Width))
                        tk_new_supportComponent.SetAttribute(prefix + "Rot90", Convert.ToInt32(oElem.L3D_DREH90))
                        tk_new_supportComponent.SetAttribute(prefix + "Ori", Convert.ToInt32(oElem.L3D_KIPP))
                        tk_new_supportComponent.SetAttribute(prefix + "pipe", Convert.ToDouble(oSupport.Pipe.Diameter))
                        tk_new_supportComponent.SetAttribute(prefix + "Xoff", Convert.ToDouble(oElem.L3D_X))
                        tk_new_supportComponent.SetAttribute(prefix + "Yoff", Convert.ToDouble(oElem.L3D_Y))
                        ' Zoff is stored with the opposite sign of the calculator's L3D_Z value;
                        ' BlockPos is always 0.0.
                        tk_new_supportComponent.SetAttribute(prefix + "Zoff", CType(-Convert.ToDouble(oElem.L3D_Z), Double))
                        tk_new_supportComponent.SetAttribute(prefix + "Material", Convert.ToString(oElem.Material))
                    Catch ex As Exception
                        ' A failure shows a message for that part only; the loop continues with
                        ' the next part.
                        Logger.ShowExceptionMessage(ex)
                    End Try
                Next

                ' The component is inserted with one input point at the global origin and is moved
                ' into place afterwards by copying.
                Dim tmpComponentInput As Tekla.Structures.Model.ComponentInput = New Tekla.Structures.Model.ComponentInput
                Dim p1 As New Point(0, 0, 0)
                tmpComponentInput.AddOneInputPosition(p1)
                tk_new_supportComponent.SetComponentInput(tmpComponentInput)
                Try
                    ' Everything after a successful insert, including deleting the picked
                    ' component and committing, is skipped when Insert returns False.
                    If tk_new_supportComponent.Insert() = True Then

                        Dim thisCoordinateSystem As New CoordinateSystem(New Point(0, 0, 0), New Vector(1, 0, 0), New Vector(0, 1, 0))
                        Dim supportdirection_new As Vector
                        ' Catalog "2010" takes the support's upward direction from the pipe Z
                        ' axis, and any other catalog takes it from the support's own zDirection.
                        If (strCatalog.Equals("2010")) Then
                            supportdirection_new = New Vector(oSupport.Pipe.Orientation.zDir.X, oSupport.Pipe.Orientation.zDir.Y, oSupport.Pipe.Orientation.zDir.Z)
                        Else
                            supportdirection_new = New Vector(oSupport.zDirection.X, oSupport.zDirection.Y, oSupport.zDirection.Z)
                        End If
                        Dim supportdirection_new_cloned As New Vector(supportdirection_new.X, supportdirection_new.Y, supportdirection_new.Z)
                        ' Normalize with a length scales the clone to the support height, so the
                        ' target origin is that far from the pipe position. Example: pipe at
                        ' (0,0,0), direction (0,0,1) and height 400 give ConPoint (0,0,400).
                        supportdirection_new_cloned.Normalize(oSupport.height)

                        ' The calculator's pipe position is used here, not the PipeCenter passed
                        ' in.
                        ConPoint = New Point(oSupport.Pipe.X, oSupport.Pipe.Y, oSupport.Pipe.Z)
                        ConPoint = ConPoint + supportdirection_new_cloned

                        'middle fahne point is calculated -> check support direction in dxf-file (comparison dxf-drawing in support calculator to the velvavex dxf-part files))

                        Dim supportdirectionx_up_new As Vector
                        Dim supportdirectionx_new As Vector

                        supportdirectionx_up_new = New Vector(supportdirection_new.X, supportdirection_new.Y, supportdirection_new.Z)
                        supportdirectionx_new = New Vector(oSupport.Pipe.Orientation.xDir.X, oSupport.Pipe.Orientation.xDir.Y, oSupport.Pipe.Orientation.xDir.Z)

                        Dim supportdirectiony_new As Vector
                        ' The target Y axis is the upward direction crossed with the pipe X axis.
                        ' Example: up (0,0,1) and X (1,0,0) give Y (0,1,0).
                        supportdirectiony_new = supportdirectionx_up_new.Cross(supportdirectionx_new)


                        Dim oldCoordinateSystem_Anchorplate_Support As New CoordinateSystem(ConPoint, supportdirectionx_new, supportdirectiony_new)

                        ' Copying from the global system into the support system moves the
                        ' origin-based component to ConPoint with the pipe-aligned axes.
                        Dim newOriginalModelObject As ModelObject = Operations.Operation.CopyObject(tk_new_supportComponent, thisCoordinateSystem, oldCoordinateSystem_Anchorplate_Support)

                        ' When the copy fails, the component stays at the origin, and the picked
                        ' component is still deleted below.
                        If Not newOriginalModelObject Is Nothing Then

                            tk_new_supportComponent.Delete()

                            tk_new_supportComponent = newOriginalModelObject
                        End If

                        ' The picked support is deleted only after the new one exists, so a failed
                        ' insert never loses the old support.
                        If Not IsNothing(pickedVelveLio) Then
                            pickedVelveLio.Delete()
                        End If

                        ' The new component and the deletion become visible to other model users
                        ' only after this commit.
                        myModel.CommitChanges()

                    Else
                        ' When Insert returns False, only this message is shown; the picked
                        ' support stays in place and nothing is committed.
                        MsgBox(Translator.Translate("albl_SupportNotInserted"), MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                    End If
                Catch exc As Exception
                    ' Any exception during insert, copy, delete or commit is shown as a message,
                    ' and the method then ends normally.
                    MsgBox(exc.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                End Try
            End If

        Finally
            ' Runs on every exit from the Try, including the Exit Sub paths and exceptions, so
            ' each COM reference gets one release attempt.
            MyReleaseComObject(oVelvavexApp)
            MyReleaseComObject(oConPointCollection)
            MyReleaseComObject(oPipe)
            MyReleaseComObject(oSupport)
            MyReleaseComObject(oSingleSupport)
            MyReleaseComObject(oElemCur)
            MyReleaseComObject(ini)
        End Try

    End Sub

    ''' <summary>
    ''' Errors from ReleaseComObject are swallowed so that one failed release does not stop the
    ''' others.
    ''' </summary>
    Private Shared Sub MyReleaseComObject(ByRef Obj As Object)
        Try
            If Not Obj Is Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(Obj)
            End If
        Catch ex As Exception
        End Try
        ' The ByRef variable is cleared even when the release fails, so the caller's local no
        ' longer holds the object.
        Obj = Nothing
    End Sub

    ''' <summary>
    ''' Logs its call and returns whatever the two chained helpers below produce, which is an empty
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property ProjectDirectory() As String
        Get
            Dim CurMeth As String = System.Reflection.MethodInfo.GetCurrentMethod().Name
            Dim CurClass As String = System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName
            Logger.LogAndPrint(CurClass & "." & CurMeth & " started")
            Return GetCurrentVelvavexProjectDirectory()
        End Get
    End Property

    Private Shared Function GetCurrentVelvavexProjectDirectory4CurrentDwg() As String
        Dim CurMeth As String = System.Reflection.MethodInfo.GetCurrentMethod().Name
        Dim CurClass As String = System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName
        Logger.LogAndPrint(CurClass & "." & CurMeth & " started")
        ' Returns an empty string whatever the current drawing is.
        Return ""

    End Function

    ''' <summary>
    ''' Only logs its call and returns the result of the helper above.
    ''' </summary>
    Private Shared Function GetCurrentVelvavexProjectDirectory() As String
        Dim CurMeth As String = System.Reflection.MethodInfo.GetCurrentMethod().Name
        Dim CurClass As String = System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName
        Logger.LogAndPrint(CurClass & "." & CurMeth & " started")
        Return GetCurrentVelvavexProjectDirectory4CurrentDwg()

    End Function
    ''' <summary>
    ''' Looks a profile up by exact name in the Tekla catalog and returns its height, width and
    ''' flange thickness through the ByRef arguments.
    ''' </summary>
    Private Shared Function getProfileInfo(ByVal profileName As String, ByRef height As Double, ByRef width As Double, ByRef flangethickness As Double) As Boolean
        Dim bRet As Boolean = False
        Dim ctsCatalogHandler As New CatalogHandler
        ' Without a catalog connection, False is returned and every ByRef value keeps what the
        ' caller passed in.
        If ctsCatalogHandler.GetConnectionStatus Then
            Dim en As ProfileItemEnumerator = ctsCatalogHandler.GetLibraryProfileItems()
            While en.MoveNext
                Dim item As LibraryProfileItem = en.Current
                ' The name test is case-sensitive, and the first matching item ends the search.
                If item.ProfileName = profileName Then
                    bRet = True
                    ' Parameter names are compared in upper case; a value the profile does not
                    ' list leaves that ByRef argument unchanged.
                    For Each ProfParam As ProfileItemParameter In item.aProfileItemParameters
                        Dim sproperty As String = ProfParam.Property
                        If sproperty.ToUpper.Equals("HEIGHT") Then
                            height = ProfParam.Value
                        End If

                        If sproperty.ToUpper.Equals("WIDTH") Then
                            width = ProfParam.Value
                        End If

                        If sproperty.ToUpper.Equals("FLANGE_THICKNESS") Then
                            flangethickness = ProfParam.Value
                        End If
                    Next
                    ' True means only that the name was found; in CreateSupport the caller's -1
                    ' values stay in place for any parameter the profile lacks.
                    Exit While
                End If
            End While

        End If
        ' False here means the name was not in the library or there was no connection.
        Return bRet
    End Function

    '''<param name="ConfigNo">1 = girder enforcement beam between horizontal girders,
    '''2 = girder enforcement beam between vertical girders,
    '''3 = 90 degree version exchanged to 235 (girder enforcement flipped around 180 degree) Support offset in E dimension value,
    '''4 = connection to vertical pipe, type W12VS_ADP, e.g. no. 1396)
    '''5 = normal setup, but special length for pipes up to DN40
    '''<strCatalog>: {"2010", "2016"} -> catalog version to be used.

    Public Shared Function CreateSupport(ByRef ConfigNo As Integer, ByVal strCatalog As String) As Integer
        ' Return codes: -1 or -3 when a pick is aborted, -2 when the beam pick fails, 2 on any
        ' other exception, and 0 once RunVelvavex has been called, even if RunVelvavex stopped early.
        Dim CurMeth As String = System.Reflection.MethodInfo.GetCurrentMethod().Name
        ' Drives the user through the picks, derives the geometry, and then hands off to
        ' RunVelvavex.
        Dim CurClass As String = System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName
        Logger.LogAndPrint(CurClass & "." & CurMeth & " started")
        Dim ret As Integer
        Dim supportComponent As Component

        Dim sHangerMarkNo As String = ""
        Dim sVelvavexDrwNo As String = ""
        ' A Nothing value marks PipeCenter and ConPoint as not found yet; the four-way branch
        ' below tests exactly these two values.
        Dim PipeCenter As Point = Nothing
        Dim ConPoint As Point = Nothing
        ' Stays (1,0,0) unless the picked pipe is a round profile; that default decides the
        ' horizontal pipe axes in RunVelvavex.
        Dim SupportOrientation As New Vector(1, 0, 0)

        Dim PipeDiameter As Double = 0.0
        Dim ConPoint2 As Point

        Dim Pipevector1 As Vector
        Dim ConPointNormal As Vector
        Dim ConPoint2Normal As Vector

        Dim Trapeze2Zoffset As Double
        Dim width As Double

        Try
            Dim ini As String

            Dim teklaPicker As New Tekla.Structures.Model.UI.Picker

            Dim pickedObject As Tekla.Structures.Model.ModelObject
            Try
                ' Cancelling or failing the pick throws, so the method ends here with -1 and
                ' nothing is created.
                pickedObject = teklaPicker.PickObject(Picker.PickObjectEnum.PICK_ONE_OBJECT, Translator.Translate("albl_SelectSupportOrPipe"))
            Catch ex As Exception
                MsgBox(Translator.Translate("albl_PrgAbortErrorInObjectSelection") + vbCrLf + ex.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                Return -1
            End Try


            ' Only a component named VelveLio counts as an existing support; any other component
            ' is treated like any other picked object.
            supportComponent = TryCast(pickedObject, Component)
            If Not IsNothing(supportComponent) Then
                If supportComponent.Name <> "VelveLio" Then
                    supportComponent = Nothing
                End If
            End If

            ' When an existing support is picked, its marks are reused and the user picks the pipe
            ' next; otherwise the first pick is taken as the pipe.
            If Not IsNothing(supportComponent) Then

                supportComponent.GetAttribute("HangerMarkNumber", sHangerMarkNo)
                supportComponent.GetAttribute("VelvavexDrwNumber", sVelvavexDrwNo)

                Try
                    ' The pipe pick replaces pickedObject, so the support component is kept only
                    ' through supportComponent.
                    pickedObject = teklaPicker.PickObject(Picker.PickObjectEnum.PICK_ONE_PART, Translator.Translate("albl_SelectPipe"))
                Catch ex As Exception
                    MsgBox(Translator.Translate("albl_PrgAbortErrorInObjectSelection") + vbCrLf + ex.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                    Return -1
                End Try

            End If

            Dim piecePartPipe As Tekla.Structures.Model.Beam
            piecePartPipe = TryCast(pickedObject, Tekla.Structures.Model.Beam)

            If Not IsNothing(piecePartPipe) Then

                Dim ProfileType As String = Nothing
                PipeDiameter = 0.0                                                         'distinguish pipe as "beam" profile or ?
                ' GetReportProperty leaves ProfileType as Nothing if the property is not found;
                ' ToUpper below would then throw into the outer handler, which returns 2.
                piecePartPipe.GetReportProperty("PROFILE_TYPE", ProfileType)
                piecePartPipe.GetReportProperty("PROFILE.DIAMETER", PipeDiameter)
                ' Only a profile type "RU" or "RO" with a diameter above 10 sets the support
                ' direction, which becomes the unit vector from the pipe start point to its end
                ' point.
                If (ProfileType.ToUpper.Equals("RU") Or ProfileType.ToUpper.Equals("RO")) And PipeDiameter > 10 Then
                    Pipevector1 = New Vector(piecePartPipe.EndPoint - piecePartPipe.StartPoint)
                    SupportOrientation = Pipevector1
                    SupportOrientation.Normalize()
                End If
            Else

                ' different picking strategy for poly beams
                ' if only the pipe was selected, ask user to pick pipe center point
                Dim piecePartPoly As Tekla.Structures.Model.PolyBeam
                piecePartPoly = TryCast(pickedObject, Tekla.Structures.Model.PolyBeam)

                If Not IsNothing(piecePartPoly) Then
                    MsgBox("You select a polybeam - that's currently not supported !")
                End If
                ' For any non-beam pipe, including a polybeam after its message, the pipe center
                ' comes from a manual point pick. An abort here is caught only by the outer
                ' handler, which returns 2.
                PipeCenter = teklaPicker.PickPoint(Translator.Translate("albl_PickPipeCenter"))

            End If

            Try
                ' The beam pick replaces pickedObject again, and an abort returns -2.
                pickedObject = teklaPicker.PickObject(Picker.PickObjectEnum.PICK_ONE_PART, Translator.Translate("albl_SelectSupportBeam"))
            Catch ex As Exception
                MsgBox(Translator.Translate("albl_PrgAbortErrorInObjectSelection") + vbCrLf + ex.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                Return -2
            End Try

            Dim msBridgeHeight As Double = -1.0
            Dim msBridgeWidth As Double = -1.0
            Dim msBridgeFlgPlateThickness As Double = -1.0
            Dim piecePartBridge As Tekla.Structures.Model.Beam
            piecePartBridge = TryCast(pickedObject, Tekla.Structures.Model.Beam)
            ' A non-beam support gives a manual connection point. An abort of this pick is caught
            ' only by the outer handler.
            If IsNothing(piecePartBridge) Then
                MsgBox(Translator.Translate("albl_ConPtNotABeam"), MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                ConPoint = teklaPicker.PickPoint(Translator.Translate("albl_PickConPoint"))
            Else
                Dim miscProperty As ArrayList = New ArrayList
                Dim miscHashTable As Hashtable = New Hashtable
                piecePartBridge.GetStringReportProperties(miscProperty, miscHashTable)
                piecePartBridge.GetDoubleReportProperties(miscProperty, miscHashTable)
                piecePartBridge.GetIntegerReportProperties(miscProperty, miscHashTable)

                ' The dimensions start at -1 and keep that value when a report property is
                ' missing, which forces the catalog lookup below.
                piecePartBridge.GetReportProperty("HEIGHT", msBridgeHeight)
                piecePartBridge.GetReportProperty("WIDTH", msBridgeWidth)
                piecePartBridge.GetReportProperty("PROFILE.FLANGE_THICKNESS", msBridgeFlgPlateThickness)
                ' The catalog is consulted if any of the three values is below 1. When the lookup
                ' fails, the point is picked manually; when it succeeds, the three values may
                ' still include -1.
                If msBridgeHeight < 1 Or msBridgeWidth < 1 Or msBridgeFlgPlateThickness < 1 Then
                    If Not getProfileInfo(piecePartBridge.Profile.ProfileString, msBridgeHeight, msBridgeWidth, msBridgeFlgPlateThickness) Then
                        MsgBox(Translator.Translate("albl_NoProfileDataPickConPtMan"), MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                        ConPoint = teklaPicker.PickPoint(Translator.Translate("albl_PickConPoint"))
                    End If
                End If
            End If

            ' 4 options: both objects needed - pipe and beams for cutting one, 2 more only for the pipe and also for the 2nd beam
            If Not IsNothing(PipeCenter) And Not IsNothing(ConPoint) Then   'pure manual selection - pipe center and connection point
            Else
                ' With a manual connection point and an automatic pipe center, the pipe center is
                ' where the pipe centerline meets the plane through ConPoint normal to the pipe
                ' direction. This branch needs a picked Beam pipe, which is the only case that
                ' leaves PipeCenter as Nothing.
                If IsNothing(PipeCenter) And Not IsNothing(ConPoint) Then   '1st manual (pipe center), beam appr. automatic

                    Dim Pipeline As Line
                    ' GetCenterLine(False) returns the end points of the centerline, and the first
                    ' two build the line.
                    Dim a1P As ArrayList = piecePartPipe.GetCenterLine(False)
                    Pipeline = New Line(TryCast(a1P(0), Point), TryCast(a1P(1), Point))
                    Dim p As New GeometricPlane(ConPoint, Pipeline.Direction)
                    PipeCenter = Intersection.LineToPlane(Pipeline, p)
                Else
                    If Not IsNothing(PipeCenter) And IsNothing(ConPoint) Then   '2nd manual (beam connecion point), pipe appr. automatically

                        Dim beamLine As Line
                        ' With a manual pipe center and an automatic connection point, the
                        ' connection point is where the beam centerline meets the plane through
                        ' PipeCenter normal to the beam.
                        Dim a1B As ArrayList = piecePartBridge.GetCenterLine(False)
                        beamLine = New Line(TryCast(a1B(0), Point), TryCast(a1B(1), Point))
                        Dim p As New GeometricPlane(PipeCenter, beamLine.Direction)
                        ConPoint = Intersection.LineToPlane(beamLine, p)
                    Else
                        ' nothing manual yet - find an initial guess of the connection points between both parts assuming both of them are straight.
                        ' pipe center and beam connection point are found collinear
                        If IsNothing(PipeCenter) And IsNothing(ConPoint) Then   '3rd everything automatically
                            ' When no point was picked manually, both parts are beams, and the
                            ' connection is taken from the shortest segment between their
                            ' centerlines.
                            Dim Pipeline As Line, Beamline As Line
                            Dim a1P As ArrayList = piecePartPipe.GetCenterLine(False), a1B As ArrayList = piecePartBridge.GetCenterLine(False)
                            Pipeline = New Line(TryCast(a1P(0), Point), TryCast(a1P(1), Point))
                            Beamline = New Line(TryCast(a1B(0), Point), TryCast(a1B(1), Point))
                            ' LineToLine gives the shortest segment from the pipe line (Point1) to
                            ' the beam line (Point2), and Nothing when no such segment exists,
                            ' such as for parallel lines.
                            Dim isect As LineSegment = Intersection.LineToLine(Pipeline, Beamline)
                            ' Without a segment, both points are picked manually, and an abort
                            ' returns -3.
                            If IsNothing(isect) Then
                                Try
                                    PipeCenter = teklaPicker.PickPoint(Translator.Translate("albl_PickPipeCenter"))
                                    ConPoint = teklaPicker.PickPoint(Translator.Translate("albl_PickConPoint"))
                                Catch e As Exception
                                    MsgBox(Translator.Translate("albl_PrgAbortErrorInObjectSelection") + vbCrLf + e.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                                    Return (-3)
                                End Try
                            Else
                                ' The following if case is for avoiding a "dress-through-support" within the pipe in case the beam ends within the pipe "outer-width" and no fit calculation is performed
                                If isect.Length <= PipeDiameter / 2 Then
                                    ' The segment is no longer than the pipe radius, so the beam
                                    ' reaches into the pipe. Example: a diameter of 200 gives a
                                    ' radius of 100, so an 80-long segment leads to manual picks.
                                    Try
                                        PipeCenter = teklaPicker.PickPoint(Translator.Translate("albl_PickPipeCenter"))
                                        ConPoint = teklaPicker.PickPoint(Translator.Translate("albl_PickConPoint"))
                                    Catch e As Exception
                                        MsgBox(Translator.Translate("albl_PrgAbortErrorInObjectSelection") + vbCrLf + e.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                                        Return (-3)
                                    End Try
                                ElseIf Math.Abs(Math.Cos(isect.GetDirectionVector.GetAngleBetween(New Vector(1, 0, 0)))) >= 1 - Math.Cos(4 * Math.PI / 180) Or Math.Abs(Math.Cos(isect.GetDirectionVector.GetAngleBetween(New Vector(0, 1, 0)))) >= 1 - Math.Cos(4 * Math.PI / 180) Then
                                    ' 1 - cos(4 degrees) is about 0.0024, so the test above holds
                                    ' unless the segment is almost exactly perpendicular to both X
                                    ' and Y, that is, nearly vertical. These non-vertical cases
                                    ' pull ConPoint back toward the pipe by half the flange
                                    ' thickness.
                                    PipeCenter = isect.Point1
                                    ConPoint = isect.Point2
                                    ConPoint = ConPoint - isect.GetDirectionVector * (msBridgeFlgPlateThickness / 2)
                                Else
                                    ' Only nearly vertical segments reach here, so the cosine to Z
                                    ' is near 1, and the branch below normally pulls ConPoint back
                                    ' by half the beam height instead of asking for points.
                                    If Math.Abs(Math.Cos(isect.GetDirectionVector.GetAngleBetween(New Vector(0, 0, 1)))) < 1 - Math.Cos(4 * Math.PI / 180) Then
                                        Try
                                            PipeCenter = teklaPicker.PickPoint(Translator.Translate("albl_PickPipeCenter"))
                                            ConPoint = teklaPicker.PickPoint(Translator.Translate("albl_PickConPoint"))
                                        Catch e As Exception

                                            MsgBox(Translator.Translate("albl_PrgAbortErrorInObjectSelection") + vbCrLf + e.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                                            Return (-1)
                                        End Try
                                    Else
                                        PipeCenter = isect.Point1
                                        ConPoint = isect.Point2
                                        ' Example: a beam height of 300 moves ConPoint 150 along
                                        ' the segment, back toward the pipe.
                                        ConPoint = ConPoint - isect.GetDirectionVector * (msBridgeHeight / 2)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' ConPointNormal is the unit beam axis and is set only when the support pick was a
            ' beam; otherwise it stays Nothing.
            If Not IsNothing(piecePartBridge) Then ConPointNormal = New Vector(piecePartBridge.EndPoint - piecePartBridge.StartPoint).GetNormal()
            ' A fixed origin stands in for the second connection point, so with ConfigNo 4
            ' RunVelvavex orders ConPoint against the origin by Y.
            ConPoint2 = New Point(0, 0, 0)
            ConPoint2Normal = New Vector(1, 0, 0)
            ini = ""

            ' The empty string is passed as PipeKind, so RunVelvavex and TranslateConfigNo always
            ' take the horizontal branch. Trapeze2Zoffset and width are never assigned, so they
            ' are passed as 0.
            RunVelvavex(strCatalog, sHangerMarkNo, sVelvavexDrwNo, ConfigNo, PipeCenter, SupportOrientation, ConPoint, ConPointNormal, ConPoint2, ConPoint2Normal, PipeDiameter, Trapeze2Zoffset, width, ini, supportComponent)
            ' This is set whether or not RunVelvavex produced a support, because RunVelvavex
            ' reports its failures through messages, not through a result.
            ret = 0

        Catch ex As Exception
            ' Any exception not handled by a pick-specific Catch above is shown here and gives 2.
            Logger.ShowExceptionMessage(ex)
            ret = 2
        Finally
        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Returns 1 for any hanger mark and does nothing else.
    ''' </summary>
    Public Shared Function DelSupport(ByVal sHangerMarkNo As String) As Integer
        Return 1
    End Function


End Class
