' Moves, rotates and copies Tekla model objects through the Operation API, with list wrappers that
' call the single-object routines in list order. Moves and clones use a plain offset vector.
' Rotation copies the object from one coordinate system into a rotated one and then deletes the
' original, so the rotation routines take the object ByRef and hand the caller the new copy.
Option Explicit On

Imports Tk = Tekla.Structures
Imports TkModel = Tekla.Structures.Model


Public Module TransformObjFuncs

    Public Sub MoveObject(ByVal TeklaPart As TkModel.ModelObject, ByVal x As Double, ByVal y As Double, ByVal z As Double)

        Dim v1 As New Tk.Geometry3d.Vector(x, y, z)
        TkModel.Operations.Operation.MoveObject(TeklaPart, v1)
    End Sub

    Public Sub MoveObjects(ByVal TeklaParts As List(Of TkModel.ModelObject), ByVal x As Double, ByVal y As Double, ByVal z As Double)

        For Each obj As TkModel.ModelObject In TeklaParts
            MoveObject(obj, x, y, z)
        Next
    End Sub

    ''' <summary>
    ''' Rotates about the global X axis through the origin, and mo afterwards refers to the rotated
    ''' copy.
    ''' </summary>
    Public Sub RotateObjectAboutX(ByRef mo As TkModel.ModelObject, ByVal angle As Double)
        RotateObject(mo, angle, New Tk.Geometry3d.Point(0, 0, 0), New Tk.Geometry3d.Vector(1, 0, 0))
    End Sub

    Public Sub RotateObjectsAboutX(ByVal objs As List(Of TkModel.ModelObject), ByVal angle As Double)
        For i As Integer = 0 To objs.Count - 1
            ' objs(i) is a property passed ByRef, so Visual Basic writes the replacement object
            ' back into the list entry.
            RotateObjectAboutX(objs(i), angle)
        Next
    End Sub

    Public Sub RotateObjectAboutZ(ByRef mo As TkModel.ModelObject, ByVal angle As Double)
        RotateObject(mo, angle, New Tk.Geometry3d.Point(0, 0, 0), New Tk.Geometry3d.Vector(0, 0, 1))
    End Sub

    Public Sub RotateObjectsAboutZ(ByVal objs As List(Of TkModel.ModelObject), ByVal angle As Double)
        For i As Integer = 0 To objs.Count - 1
            RotateObjectAboutZ(objs(i), angle)
        Next
    End Sub

    Public Sub RotateObject(ByRef mo As TkModel.ModelObject, ByVal angle As Double, ByVal RotPoint As Tk.Geometry3d.Point, ByVal RotAxis As Tk.Geometry3d.Vector)

        Dim m As New TkModel.Model
        ' Without a live model connection the object is left alone and a message box reports it.
        If m.GetConnectionStatus Then

            Dim tkMat As Tk.Geometry3d.Matrix
            Dim vx, vy As Tk.Geometry3d.Point 'Basisvektor der x-Achse
            Dim vXout, vYout As Tk.Geometry3d.Point
            Dim csOld, csNew As Tk.Geometry3d.CoordinateSystem
            Dim moOut As Tk.Model.ModelObject

            tkMat = Tk.Geometry3d.MatrixFactory.Rotate(angle, RotAxis)

            'Quell- u. Zielkoordinatensystem ermitteln
            vx = New Tk.Geometry3d.Point(1, 0, 0)
            vy = New Tk.Geometry3d.Point(0, 1, 0)

            ' The rotated unit x and y points give the target axes, and both systems share
            ' RotPoint as origin, so copying from csOld to csNew turns the object about RotAxis
            ' through RotPoint.
            vXout = tkMat.Transform(vx)
            vYout = tkMat.Transform(vy)

            csOld = New Tk.Geometry3d.CoordinateSystem(RotPoint, New Tk.Geometry3d.Vector(vx), New Tk.Geometry3d.Vector(vy))
            csNew = New Tk.Geometry3d.CoordinateSystem(RotPoint, New Tk.Geometry3d.Vector(vXout), New Tk.Geometry3d.Vector(vYout))

            'Objekt kopieren (rotieren)
            moOut = TkModel.Operations.Operation.CopyObject(mo, csOld, csNew)

            If Not moOut Is Nothing Then

                ' The original is deleted only after a copy comes back, and on failure both the
                ' original and mo stay as they were.
                mo.Delete()
                mo = moOut

            Else
                MsgBox("Function RotateObject: Error copying (rotating) object failed", MsgBoxStyle.SystemModal)
            End If

        Else
            MsgBox("Function RotateObject: No connection to model - aborting", MsgBoxStyle.SystemModal)
        End If

    End Sub

    Public Function CloneObjects(ByVal ojbs As List(Of TkModel.ModelObject), ByVal x As Double, ByVal y As Double, ByVal z As Double) As List(Of TkModel.ModelObject)

        Dim outObjs As New List(Of TkModel.ModelObject)
        Dim v1 As New Tk.Geometry3d.Vector(x, y, z)

        For Each obj As TkModel.ModelObject In ojbs
            ' One entry is added per input in input order, each copy offset by (x,y,z).
            outObjs.Add(TkModel.Operations.Operation.CopyObject(obj, v1))
        Next

        Return outObjs

    End Function

    Public Function CloneObjects(ByVal ojbs As List(Of TkModel.ModelObject)) As List(Of TkModel.ModelObject)
        ' A zero offset places each copy at the same position as its original.
        Return CloneObjects(ojbs, 0, 0, 0)
    End Function

End Module
