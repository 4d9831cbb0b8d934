' Builds and places a plugin component for one catalog part. The plugin class name is looked up
' from the catalog and part number, and a Component is inserted with the catalog, part number and
' optional dimension attributes at a single input point at the origin. The component is then
' turned and moved to the requested point. Every failure path returns Nothing, with a system-modal
' message in every case except a missing model connection, so callers must check the result.
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports DRALAVIK.PluginSelector

Friend Module ModCreatePart


    Public Function CreateDralavikPart(ByVal strCatalog As String, ByVal PartNumber As String, ByVal Edim As Object, ByVal BlockPos As Object, ByVal Ldim As Object, ByVal InsertPoint As Point, ByVal Ori As Integer, ByVal Rot90 As Integer) As Component

        Dim strPluginName As String = DRALAVIK.PluginSelector.PluginNameFromPartNumber(strCatalog, PartNumber)
        If (strPluginName = "") Then
            MsgBox("Plugin Class couldn't be retrieved for part number '" & PartNumber & "' !", MsgBoxStyle.SystemModal)
            Return Nothing
        End If
        Dim myModel As New Model()

        If myModel.GetConnectionStatus() Then

            Try
                Dim BoltComponent = New Component()

                '-> Set the component name, number, input positions and properties.
                BoltComponent.Name = strPluginName
                BoltComponent.Number = -100000 'CustomProperties.PARAMETRIC_OBJECT
                BoltComponent.SetAttribute("Catalog", strCatalog)
                BoltComponent.SetAttribute("partno", PartNumber)
                ' Each dimension is written only when IsNumeric accepts it, so Nothing or text
                ' leaves that attribute unset on the component.
                If IsNumeric(Edim) Then
                    BoltComponent.SetAttribute("edim", Convert.ToDouble(Edim))
                End If
                If (IsNumeric(BlockPos)) Then
                    BoltComponent.SetAttribute("blockpos", Convert.ToDouble(BlockPos))
                End If
                If (IsNumeric(Ldim)) Then
                    BoltComponent.SetAttribute("Ldim", Convert.ToDouble(Ldim))
                End If

                Dim bf As New ComponentInput()

                '-> Flange.
                '-> Top
                bf.AddOneInputPosition(New Point(0, 0, 0))

                BoltComponent.SetComponentInput(bf)
                If BoltComponent.Insert() = True Then

                    ' Rotations are applied before the move below, while the component is still at
                    ' its origin input point: Ori 1 turns it by PI about X, and Rot90 1 turns it
                    ' by PI/2 about Z.
                    If Ori = 1 Then
                        TransformObjFuncs.RotateObjectAboutX(BoltComponent, System.Math.PI)
                    End If
                    If Rot90 = 1 Then
                        TransformObjFuncs.RotateObjectAboutZ(BoltComponent, System.Math.PI / 2)
                    End If

                    Dim InsP As Point = New Point(InsertPoint)

                    ' For Ori 0 and part numbers starting with "61", Z is lowered by Edim; for
                    ' example, insert Z 500 and Edim 40 give Z 460. A non-numeric Edim or a part
                    ' number shorter than two characters throws here and lands in the Catch below.
                    If (Ori = 0) And (PartNumber.Substring(0, 2) = "61") Then
                        'Flansch um Edim verschieben
                        InsP.Z = InsP.Z - CDbl(Edim)
                    End If

                    TransformObjFuncs.MoveObject(BoltComponent, InsP.X, InsP.Y, InsP.Z)

                    Return BoltComponent
                Else
                    MsgBox("Custom part """ & PartNumber & """ not inserted!", MsgBoxStyle.SystemModal)
                    Return Nothing
                End If
            Catch e As Exception
                MsgBox(e.ToString() & vbNewLine & e.Message, MsgBoxStyle.SystemModal)
                Return Nothing
            End Try
        Else
            Return Nothing
        End If
    End Function
End Module
