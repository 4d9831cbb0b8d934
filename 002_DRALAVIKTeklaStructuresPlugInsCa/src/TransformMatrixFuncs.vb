''' <summary>
''' Builds and combines 4x4 homogeneous matrices held in late-bound Object arrays indexed (row,
''' column), with translations in column 3 so they act on column vectors. ClearMatrix and
''' IdentityMatrix initialise arrays that the translation and axis rotation builders fill in,
''' MultMatrix composes them, and GetAtPointRotationMatrix chains all of these into a rotation about
''' a point. Every routine writes into an array the caller already sized to at least 4x4.
''' </summary>
Module TransformMatrixFuncs

    Public Sub ClearMatrix(ByRef transMat As Object)

        'CLR MATRIX:
        transMat(0, 0) = 0.0
        transMat(0, 1) = 0.0
        transMat(0, 2) = 0.0
        transMat(0, 3) = 0.0

        transMat(1, 0) = 0.0
        transMat(1, 1) = 0.0
        transMat(1, 2) = 0.0
        transMat(1, 3) = 0.0

        transMat(2, 0) = 0.0
        transMat(2, 1) = 0.0
        transMat(2, 2) = 0.0
        transMat(2, 3) = 0.0

        transMat(3, 0) = 0.0
        transMat(3, 1) = 0.0
        transMat(3, 2) = 0.0
        transMat(3, 3) = 0.0

    End Sub

    Public Sub IdentityMatrix(ByRef transMat As Object)

        ClearMatrix(transMat)
        transMat(0, 0) = 1.0
        transMat(1, 1) = 1.0
        transMat(2, 2) = 1.0
        transMat(3, 3) = 1.0

    End Sub

    Public Sub MultMatrix(ByRef rm As Object, ByRef m1 As Object, ByRef m2 As Object) 'rm = m1 * m2
        ' rm is cleared because the loop accumulates into it, so rm must be a different array from
        ' m1 and m2, or their entries would be zeroed mid-product.
        ClearMatrix(rm)
        For j As Integer = 0 To 3 ' Row
            For i As Integer = 0 To 3 ' col
                For ii As Integer = 0 To 3
                    ' Each entry sums m2(i,ii) * m1(ii,j), the ordinary product with m2 on the
                    ' left, so rm = m2 * m1, as the callers' comments expect.
                    rm(i, j) = rm(i, j) + m1(ii, j) * m2(i, ii)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes the cross product v1 x v2 into the fields of Normale, for example (1,0,0) x (0,1,0)
    ''' gives (0,0,1).
    ''' </summary>
    Public Sub GetNormaleVektor(ByVal Normale As TypeDefs.Vector, ByVal v1 As TypeDefs.Vector, _
                                ByVal v2 As TypeDefs.Vector)

        Dim x1, y1, z1, x2, y2, z2 As Double

        x1 = v1.x : y1 = v1.y : z1 = v1.z
        x2 = v2.x : y2 = v2.y : z2 = v2.z

        Normale.x = y1 * z2 - y2 * z1
        Normale.y = x2 * z1 - x1 * z2
        Normale.z = x1 * y2 - x2 * y1

    End Sub


    Public Sub GetTranslationMatrix(ByRef TranslMat As Object, ByVal x As Object, ByVal y As Object, ByVal z As Object)
        IdentityMatrix(TranslMat)
        TranslMat(0, 3) = x
        TranslMat(1, 3) = y
        TranslMat(2, 3) = z
    End Sub

    Public Sub GetXRotationMatrix(ByRef ROTMat As Object, ByVal phi As Object)
        Dim sinPhi, cosPhi As Double
        IdentityMatrix(ROTMat)
        ' phi is converted to Double and taken in radians by Math.Cos and Math.Sin.
        cosPhi = System.Math.Cos(phi)
        sinPhi = System.Math.Sin(phi)
        ROTMat(1, 1) = cosPhi
        ROTMat(1, 2) = -sinPhi
        ROTMat(2, 1) = sinPhi
        ROTMat(2, 2) = cosPhi

    End Sub

    Public Sub GetYRotationMatrix(ByRef ROTMat As Object, ByVal phi As Object)
        Dim sinPhi, cosPhi As Double
        IdentityMatrix(ROTMat)
        cosPhi = System.Math.Cos(phi)
        sinPhi = System.Math.Sin(phi)
        ROTMat(0, 0) = cosPhi
        ROTMat(0, 2) = sinPhi
        ROTMat(2, 0) = -sinPhi
        ROTMat(2, 2) = cosPhi

    End Sub

    Public Sub GetZRotationMatrix(ByRef ROTMat As Object, ByVal phi As Object)
        Dim sinPhi, cosPhi As Double
        IdentityMatrix(ROTMat)
        cosPhi = System.Math.Cos(phi)
        sinPhi = System.Math.Sin(phi)
        ROTMat(0, 0) = cosPhi
        ROTMat(0, 1) = -sinPhi
        ROTMat(1, 0) = sinPhi
        ROTMat(1, 1) = cosPhi

    End Sub

    Public Sub GetAtPointRotationMatrix(ByRef ROTMat As Object, ByVal x As Object, ByVal y As Object, ByVal z As Object, ByVal alpha As Object, ByVal beta As Object, ByVal phi As Object)


        ' The three scratch arrays take turns as result and input, so no MultMatrix call writes
        ' into one of its own inputs.
        Dim m1(3, 3), m2(3, 3), m3(3, 3) As Double
        'Verschiebung in den Ursprungspunkt
        GetTranslationMatrix(m1, -x, -y, -z)       'm1 = Verschiebung in Ursprungspunkt
        'rotieren mit den Winkeln in den Ursprungspunkt
        GetXRotationMatrix(m2, alpha)              'm2 = RotX
        MultMatrix(m3, m1, m2)                     'm3 = m2 * m1
        GetYRotationMatrix(m2, beta)               'm2 = RotY
        MultMatrix(m1, m3, m2)                     'm1 = m2 * m3
        GetZRotationMatrix(m2, phi)                'm2 = RotZ
        MultMatrix(m3, m1, m2)                     'm3 = m2 * m1
        'schieben in den Drehpunkt
        GetTranslationMatrix(m2, x, y, z)          'm2 = Verschiebung in den Drehpunkt
        ' m1 is now T(x,y,z) * RotZ * RotY * RotX * T(-x,-y,-z), so (x,y,z) maps onto itself and X
        ' is applied first, then Y, then Z.
        MultMatrix(m1, m3, m2)                     '(hier Darstellung) m1 = m2 * m3


        Dim i, j As Integer
        For i = 0 To 3
            For j = 0 To 3
                ROTMat(i, j) = m1(i, j)
            Next
        Next i

    End Sub

    ''' <summary>
    ''' Column 2 of the result is (a,B,c) divided by absVector, so the local z direction is carried
    ''' onto the given direction, and column 3 stays (0,0,0,1).
    ''' </summary>
    Public Sub GetAlignZMatrix(ByRef ROTMat As Object, ByVal a As Object, ByVal B As Object, ByVal c As Object)
        Dim rm(3, 3), x As Double 'x-Match; y = 0; z = 0
        Dim k1, k2 As Integer
        Dim absVector As Double
        IdentityMatrix(rm)
        x = nmWurzel(nmQuadrat(B) + nmQuadrat(c))

        If x <> 0 Then
            absVector = nmWurzel(nmQuadrat(a) + nmQuadrat(B) + nmQuadrat(c))
            rm(0, 0) = x / absVector
            rm(1, 0) = -a * B / (absVector * x)
            rm(2, 0) = -a * c / (absVector * x)
            rm(3, 0) = 0

            rm(0, 1) = 0
            ' Column 1 is perpendicular to column 2, since its dot product with (a,B,c) is B*c/x -
            ' c*B/x = 0.
            rm(1, 1) = c / x
            rm(2, 1) = -B / x
            rm(3, 1) = 0

            rm(0, 2) = a / absVector
            rm(1, 2) = B / absVector
            rm(2, 2) = c / absVector
            rm(3, 2) = 0

            rm(0, 3) = 0
            rm(1, 3) = 0
            rm(2, 3) = 0
            rm(3, 3) = 1
        Else

            ' When x is zero, the matrix depends only on the sign of a, so a must be nonzero; for
            ' a = 2, column 0 is (0,0,-1) and column 2 is (1,0,0).
            rm(0, 0) = 0
            rm(1, 0) = 0
            rm(2, 0) = -a / (System.Math.Abs(a))
            rm(3, 0) = 0

            rm(0, 1) = 0
            rm(1, 1) = 1
            rm(2, 1) = 0
            rm(3, 1) = 0

            rm(0, 2) = a / (System.Math.Abs(a))
            rm(1, 2) = 0
            rm(2, 2) = 0
            rm(3, 2) = 0

            rm(0, 3) = 0
            rm(1, 3) = 0
            rm(2, 3) = 0
            rm(3, 3) = 1

        End If

        For k1 = 0 To 3
            For k2 = 0 To 3
                ROTMat(k1, k2) = rm(k1, k2)
            Next
        Next

    End Sub

End Module
