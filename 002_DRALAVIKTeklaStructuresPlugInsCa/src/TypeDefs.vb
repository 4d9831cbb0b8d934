#Region ""
''' <summary>
''' Fields declared with Dim in a Structure are Public, so x, y and z are readable and writable by
''' callers.
''' </summary>
Module TypeDefs
    Public Structure Vector
        Dim x As Double
        Dim y As Double
        Dim z As Double
    End Structure

    Public Structure TpartListData
        Public typ As String
        Public Ori As Integer
        Public Rot90 As Integer
        Public Ori_Bottom As Integer
        Public E_DIM As Integer
        Public pipe As Integer
        Public width As Integer
        Public Xoff As Integer
        Public Yoff As Integer
        Public zoff As Integer
        Public topCon As Integer
    End Structure

    Public Structure TSupportdata
        Public height As Double
        Public breiteEingabe As Double
        Public breiteDB As Double
        Public Xcoor As Double
        Public Ycoor As Double
        Public Zcoor As Double
        Public Xangle As Double
        Public Yangle As Double
        Public Zangle As Double
        Public Hangermark As String
        Public VelvavexDrwNo As String
        Public PipeCenter As Tekla.Structures.Geometry3d.Point
        ''' <summary>
        ''' Arrays are reference types, so copies of this structure share one ConnectionPoints
        ''' array. It stays Nothing until it is assigned.
        ''' </summary>
        Public ConnectionPoints() As Tekla.Structures.Geometry3d.Point

    End Structure

End Module

#End Region
