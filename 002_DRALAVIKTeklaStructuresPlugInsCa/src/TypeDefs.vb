' Declares plain data structures for 3D vectors, part list rows and support records, plus a
' version class for L3D files. The structures carry no behaviour. The version class compares
' versions by major and minor number only.
#Region ""
Public Module TypeDefs
    Public Structure Vector
        ''' <summary>
        ''' Dim inside a Structure declares a Public field, so x, y and z are as accessible as the
        ''' Public fields elsewhere.
        ''' </summary>
        Dim x As Double
        Dim y As Double
        Dim z As Double
    End Structure

    ''' <summary>
    ''' Every size and offset here is an Integer, so unlike TSupportdata these fields can hold only
    ''' whole numbers.
    ''' </summary>
    Public Structure TpartListData
        Public [Type] As String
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
        Public Material As String
        Public BotCon As Integer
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
        ''' As a structure field, this array is Nothing in a new TSupportdata until something
        ''' assigns it.
        ''' </summary>
        Public ConnectionPoints() As Tekla.Structures.Geometry3d.Point
        Public CalcPoint As String
        Public CusDrwNo As String
        Public ForceDeviation As Double
        Public Insulation As Integer
        Public Load1, Load2, Load3, Load4, Load5 As Double
        Public Move1, Move2, Move3 As Double
        Public PipeDiameter As Double
        Public PresetPosition As Double
        Public SpringRate As Double
        Public Termperature As Double
        Public WorkingRange As Double

    End Structure

    ''' <summary>
    ''' The format version of an L3D file, major.minor.patch; 0.0.0 until a file states one.
    ''' </summary>
    Public Class L3Dversion
        Public ReadOnly Major, Minor, Patch As Integer

        Public Sub New()
        End Sub

        Public Sub New(major As Integer, minor As Integer, patch As Integer)
            Me.Major = major
            Me.Minor = minor
            Me.Patch = patch
        End Sub

        ''' <summary>
        ''' Major decides first, and minor is checked only when the majors are equal. For version
        ''' 2.1.5, IsAtLeast(1, 9) and IsAtLeast(2, 1) are true but IsAtLeast(2, 2) is false. Patch
        ''' never affects the result.
        ''' </summary>
        Public Function IsAtLeast(major As Integer, minor As Integer) As Boolean
            Return Me.Major > major OrElse (Me.Major = major AndAlso Me.Minor >= minor)
        End Function
    End Class

End Module

#End Region
