' Declares plain data records, one Structure per catalog component type, with no methods,
' constructors or validation: callers build an instance by assigning its public fields and read
' the values back the same way. Every structure begins with the same four String fields, TypNr,
' CAT_METRIC, CAT_IMPERIAL and IS_NUCLEAR. Type-specific fields follow, and these are Double
' except for a few Integer and String ones. Because these are value types, each assignment or
' ByVal argument copies the whole record. A fresh instance holds Nothing in its strings and zero
' in its numbers. No structure refers to another, so no shared state or call order links them.
Imports DRALAVIK.Catalog.ThreeD.Database
Namespace Global.DRALAVIK.Catalog.ThreeD
    ''' <summary>
    ''' Being a Module, DataStructures cannot be instantiated. Its nested structures are promoted to
    ''' the enclosing namespace, so code importing DRALAVIK.Catalog.ThreeD can write TYPE11 instead
    ''' of DataStructures.TYPE11. The Global prefix on the namespace places it at exactly that path,
    ''' whatever root namespace the project sets.
    ''' </summary>
    Public Module DataStructures

#Region "TYPE 11"

        '''<summary>
        '''represents a TYPE 11 component
        '''</summary>
        Public Structure TYPE11
            ''' <summary>
            ''' TypNr, like every String field here, starts as Nothing in a new or default instance.
            ''' Calling TypNr.Length or TypNr.Trim() on that default throws NullReferenceException.
            ''' The VB = operator, however, treats Nothing and "" as equal, so
            ''' String.IsNullOrEmpty(TypNr) is the check that covers both cases without throwing.
            ''' </summary>
            Public TypNr As String
            ''' <summary>
            ''' CAT_METRIC and CAT_IMPERIAL are two independent String fields. Assigning one neither
            ''' fills nor changes the other, so a record can carry one, both or neither, and code
            ''' that needs both must read and test each.
            ''' </summary>
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            ''' <summary>
            ''' IS_NUCLEAR is text rather than Boolean, so any flag test is a string comparison.
            ''' Under VB's default Option Compare Binary that comparison is case-sensitive: "Y" =
            ''' "y" evaluates to False, while a Nothing value compares equal to "".
            ''' </summary>
            Public IS_NUCLEAR As String
            ''' <summary>
            ''' The sixteen Double fields of TYPE11, a through z, take 128 bytes on their own. All
            ''' of them are copied whenever an instance is assigned to another variable or passed
            ''' ByVal, and changing the copy leaves the source unchanged.
            ''' </summary>
            Public a As Double
            Public l As Double
            Public DL As Double
            Public DL1 As Double
            Public c As Double
            Public x As Double
            Public h As Double
            Public P As Double
            Public O As Double
            Public F As Double
            Public t1 As Double
            Public e As Double
            ''' <summary>
            ''' Visual Basic identifiers ignore case, so d here is the same name as D, and record.D
            ''' in calling code reads this field. A further field spelled D, or E given the e above,
            ''' would not compile.
            ''' </summary>
            Public d As Double
            Public g As Double
            Public m As Double
            Public z As Double
        End Structure

#End Region

#Region "TYPE 12"

        '''<summary>
        '''represents a TYPE 12 component
        '''</summary>
        Public Structure TYPE12
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            ''' <summary>
            ''' A fresh TYPE12 holds E = 0.0, so a stored zero and a never-assigned value look the
            ''' same. Double arithmetic does not throw on such a zero: 5.0 / E gives
            ''' Double.PositiveInfinity and 0.0 / E gives NaN, and NaN compares unequal even to
            ''' itself.
            ''' </summary>
            Public E As Double
        End Structure

#End Region

#Region "TYPE 12_9"

        '''<summary>
        '''represents a TYPE 12_9 component
        '''</summary>
        Public Structure TYPE12_9
            ''' <summary>
            ''' Held in a List(Of TYPE12_9), each element read through the indexer is a copy, so the
            ''' compiler rejects list(0).l = 5 as assigning to a value. Instead, read the element
            ''' into a variable, change it and store it back, or use an array, whose elements can be
            ''' changed in place.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public l As Double
            Public B As Double
            Public w As Double
            Public r As Double
            Public s As Double
            Public D2 As Double
            Public y As Double
            Public n As Double
            Public x As Double
        End Structure

#End Region

#Region "TYPE 16"

        '''<summary>
        '''represents a TYPE 16 component
        '''</summary>
        Public Structure TYPE16
            ''' <summary>
            ''' TYPE16 has nineteen Double fields after the four strings. Names that differ only by
            ''' digits or doubled letters, such as t and t1 or a1 and aa1, are separate fields that
            ''' each hold their own value.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public a1 As Double
            Public F As Double
            Public b1 As Double
            Public t As Double
            Public k As Double
            Public l As Double
            Public s As Double
            ''' <summary>
            ''' count is stored as Double, so using it as a loop bound or array size needs a
            ''' conversion. CInt rounds half to even: CInt(2.5) gives 2, CInt(3.5) gives 4 and
            ''' CInt(2.4) gives 2.
            ''' </summary>
            Public count As Double
            ''' <summary>
            ''' Because member lookup is case-insensitive, rec.a and rec.A both reach this A field,
            ''' and no separate lowercase a can be declared alongside it.
            ''' </summary>
            Public A As Double
            Public N As Double
            Public Z As Double
            Public C As Double
            Public H As Double
            Public O As Double
            Public P As Double
            Public t1 As Double
            Public aa1 As Double
            Public bb1 As Double
        End Structure

#End Region

#Region "TYPE 16_25"

        '''<summary>
        '''represents a TYPE 16_25 component
        '''</summary>
        Public Structure TYPE16_25
            ''' <summary>
            ''' TYPE16_25 is the widest record here: forty Double fields, 320 bytes of numbers
            ''' before the four string references. Passing it ByRef avoids copying those bytes on
            ''' each call, but the callee then writes straight into the caller's instance.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public B As Double
            Public b1 As Double
            Public c As Double
            Public d As Double
            Public D1 As Double
            Public D2 As Double
            ''' <summary>
            ''' d3 sits among D1, D2 and D4. Since case is ignored, code may write rec.D3 for it,
            ''' and declaring a new D3 field would clash with this one.
            ''' </summary>
            Public d3 As Double
            Public D4 As Double
            Public e As Double
            Public F As Double
            Public g As Double
            Public h As Double
            Public i As Double
            Public j As Double
            Public k As Double
            Public k1 As Double
            Public l As Double
            Public m As Double
            Public n As Double
            Public O As Double
            Public P As Double
            Public p1 As Double
            Public Q As Double
            Public r As Double
            Public R1 As Double
            Public R2 As Double
            Public R3 As Double
            Public R4 As Double
            Public RD As Double
            Public s As Double
            Public SG As Double
            Public t As Double
            Public U As Double
            Public v As Double
            Public w As Double
            Public x As Double
            Public X1 As Double
            Public y As Double
            Public z As Double
        End Structure

#End Region

#Region "TYPE 18"

        '''<summary>
        '''represents a TYPE 18 component
        '''</summary>
        Public Structure TYPE18
            ''' <summary>
            ''' TYPE18 mixes plain letters with underscore names such as B_G, sm_SW, smp_B2 and
            ''' la_B. The underscore is part of each identifier, so B_G and a possible BG would be
            ''' two different fields.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public E As Double
            Public X1 As Double
            Public B_G As Double
            Public L As Double
            Public A As Double
            ''' <summary>
            ''' GRADE is numeric, so turning it into text with ToString uses the current culture:
            ''' 2.5 prints as "2.5" under an English culture but "2,5" under a German one. Pass
            ''' CultureInfo.InvariantCulture where the text must not vary.
            ''' </summary>
            Public GRADE As Double
            Public O As Double
            Public k1 As Double
            Public k2 As Double
            Public h As Double
            Public x As Double
            Public sm_SW As Double
            Public d2 As Double
            Public smp_B2 As Double
            Public W1 As Double
            Public la_B As Double
            Public d3 As Double
            Public R As Double
            Public s As Double
        End Structure

#End Region

#Region "TYPE 19"

        '''<summary>
        '''represents a TYPE 19 component
        '''</summary>
        Public Structure TYPE19
            ''' <summary>
            ''' TYPE19 repeats many TYPE18 names (E, A, k1, k2, GRADE, O, h, x, B_G) but is a
            ''' separate type. A TYPE18 value therefore cannot be assigned to a TYPE19 variable, and
            ''' moving data between them means copying field by field.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public E As Double
            Public A As Double
            Public l As Double
            Public k1 As Double
            Public k2 As Double
            Public GRADE As Double
            Public O As Double
            Public h As Double
            Public x As Double
            Public B_G As Double
            Public X_KS As Double
            Public U As Double
            Public U1 As Double
            Public U2 As Double
            Public t3 As Double
            Public Z3 As Double
            Public D1 As Double
            Public D2 As Double
            Public D3 As Double
            ''' <summary>
            ''' Pt and Pt1 are Double here, while TYPE79_15 declares a field Pt As String. Code that
            ''' handles both types by field name must convert between text and number rather than
            ''' assume one type.
            ''' </summary>
            Public Pt As Double
            Public Pt1 As Double
        End Structure

#End Region

#Region "TYPE 19_G"

        '''<summary>
        '''represents a TYPE 19_G component
        '''</summary>
        Public Structure TYPE19_G
            ''' <summary>
            ''' TYPE19_G carries a fifth String field, Referenz, which like the other strings is
            ''' Nothing until assigned.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public Referenz As String
            Public A As Double
            Public B As Double
            Public t As Double
            Public U As Double
            Public C As Double
            Public R As Double
            Public s As Double
            Public d1 As Double
            Public d3 As Double
            Public J As Double
            Public dAS As Double
            Public EF As Double
            Public GewG As Double
            Public V As Double
            Public SG As Double
            Public SW As Double
        End Structure

#End Region

#Region "TYPE 20_2"

        '''<summary>
        '''represents a TYPE 202 component
        '''</summary>
        Public Structure TYPE202
            ''' <summary>
            ''' Declared as TYPE202 although its region reads TYPE 20_2, so code must use the name
            ''' TYPE202. Its fields r, F, SG and k also appear in TYPE209, yet neither type converts
            ''' to the other.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public r As Double
            Public F As Double
            Public h As Double
            Public SG As Double
            Public k As Double
            Public a As Double
        End Structure

#End Region

#Region "TYPE 20_9"

        '''<summary>
        '''represents a TYPE 209 component
        '''</summary>
        Public Structure TYPE209
            ''' <summary>
            ''' TYPE209 keeps only r, F, SG and k. Building one from a TYPE202 means assigning those
            ''' four fields one by one and leaving e, h and a behind.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public r As Double
            Public F As Double
            Public SG As Double
            Public k As Double
        End Structure

#End Region

#Region "TYPE 21"

        '''<summary>
        '''represents a TYPE 21 component
        '''</summary>
        Public Structure TYPE21
            ''' <summary>
            ''' No structure here declares a constructor. Instances are built with New TYPE21 With
            ''' {.x = 1.0, .a = 2.0} or by assigning fields one at a time, and any field left out
            ''' stays 0.0.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public x As Double
            Public a As Double
            Public e As Double
            Public B As Double
            Public h As Double
        End Structure

#End Region

#Region "TYPE 22"

        '''<summary>
        '''represents a TYPE 22 component
        '''</summary>
        Public Structure TYPE22
            ''' <summary>
            ''' Structures get no = operator unless one is declared, so If rec1 = rec2 does not
            ''' compile for TYPE22. rec1.Equals(rec2) compares every field, strings and Doubles
            ''' alike.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public h As Double
            Public c As Double
            Public r As Double
            Public SG As Double
            Public D2 As Double
            Public a As Double
            Public e As Double
            Public x As Double
        End Structure

#End Region

#Region "TYPE 25"

        '''<summary>
        '''represents a TYPE 25 component
        '''</summary>
        Public Structure TYPE25
            ''' <summary>
            ''' TYPE25 holds only three Doubles, 24 bytes of numbers. A default instance has x, a
            ''' and h all at 0.0, so testing for zero can spot an unfilled record only where zero is
            ''' never a valid value.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public x As Double
            Public a As Double
            Public h As Double
        End Structure

#End Region

#Region "TYPE 26"

        '''<summary>
        '''represents a TYPE 26 component
        '''</summary>
        Public Structure TYPE26
            ''' <summary>
            ''' In For Each rec In rows over an array of TYPE26, rec is a copy of each element, so
            ''' setting rec.h changes only that copy. To update the array, loop by index and assign
            ''' rows(i).h.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public B As Double
            Public D2 As Double
            Public h As Double
            Public x As Double
        End Structure

#End Region

#Region "TYPE 27_2"

        '''<summary>
        '''represents a TYPE 27_2 component
        '''</summary>
        Public Structure TYPE27_2
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public h As Double
            Public c As Double
            ''' <summary>
            ''' F and f1 are different names. Because case is ignored, a new field named f would
            ''' collide with F, not with f1.
            ''' </summary>
            Public F As Double
            Public f1 As Double
            Public r As Double
            Public D1 As Double
            Public D2 As Double
            Public d3 As Double
            Public s As Double
        End Structure

#End Region

#Region "TYPE 27_9"

        '''<summary>
        '''represents a TYPE 27_9 component
        '''</summary>
        Public Structure TYPE27_9
            ''' <summary>
            ''' TYPE27_9's six fields c, F, r, D1, D2 and s also all appear in TYPE27_2, which adds
            ''' e, h, f1 and d3. The two remain unrelated types with no conversion between them.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public c As Double
            Public F As Double
            Public r As Double
            Public D1 As Double
            Public D2 As Double
            Public s As Double
        End Structure

#End Region

#Region "TYPE 28"

        '''<summary>
        '''represents a TYPE 28 component
        '''</summary>
        Public Structure TYPE28
            ''' <summary>
            ''' After a, all of TYPE28's names are single capitals. As case is ignored, rec.s, rec.d
            ''' and rec.h read S, D and H.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public B As Double
            Public D As Double
            Public E As Double
            Public H As Double
            Public S As Double
        End Structure

#End Region

#Region "TYPE 29"

        '''<summary>
        '''represents a TYPE 29 component
        '''</summary>
        Public Structure TYPE29
            ''' <summary>
            ''' TYPE29 has D beside d1 and d2. D is a different name from both, but adding a field d
            ''' would collide with D.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public A As Double
            Public B As Double
            Public D As Double
            Public d1 As Double
            Public d2 As Double
            Public s As Double
            Public t As Double
            Public E As Double
            Public F As Double
            Public LA As Double
        End Structure

#End Region

#Region "TYPE 29_9"

        '''<summary>
        '''represents a TYPE 29_9 component
        '''</summary>
        Public Structure TYPE29_9
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public B As Double
            Public s As Double
            Public e As Double
            Public a As Double
        End Structure

#End Region

#Region "TYPE 29_OLD"

        '''<summary>
        '''represents a TYPE 29 component
        '''</summary>
        Public Structure TYPE29_OLD
            ''' <summary>
            ''' TYPE29_OLD is its own type. It shares A, B, D, E, F and S with TYPE29 (s there, the
            ''' same name since case is ignored), but has C, D6, H and WEIGHT where TYPE29 has d1,
            ''' d2, t and LA. Switching calling code between them means rewriting each access to the
            ''' unshared fields.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public A As Double
            Public B As Double
            Public C As Double
            Public D6 As Double
            Public E As Double
            Public F As Double
            Public H As Double
            Public D As Double
            Public S As Double
            ''' <summary>
            ''' WEIGHT is a binary Double, so sums of decimal values are inexact: 0.1 + 0.2 = 0.3
            ''' evaluates to False. Compare with a tolerance, or round, before testing equality.
            ''' </summary>
            Public WEIGHT As Double
        End Structure

#End Region

#Region "TYPE 30"

        '''<summary>
        '''represents a TYPE 30 component
        '''</summary>
        Public Structure TYPE30
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public d As Double
            Public c As Double
            Public B As Double
            Public r As Double
            Public F As Double
            Public a As Double
            Public SG As Double
            Public E_mid As Double
        End Structure

#End Region

#Region "TYPE 32"

        '''<summary>
        '''represents a TYPE 32 component
        '''</summary>
        Public Structure TYPE32
            ''' <summary>
            ''' TYPE32 has R1 beside r and k1 beside k. As case is ignored, r here can be written
            ''' rec.R, while R1 and k1 stay separate fields.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public H1 As Double
            Public D1 As Double
            Public d3 As Double
            Public r As Double
            Public k As Double
            Public R1 As Double
            Public k1 As Double
            Public SG As Double
        End Structure

#End Region

#Region "TYPE 33"

        '''<summary>
        '''represents a TYPE 33 component
        '''</summary>
        Public Structure TYPE33
            ''' <summary>
            ''' Lmin is a single bound with no paired maximum in TYPE33. TYPE761 holds both Lmin and
            ''' Lmax, but neither structure checks any value it is given.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public d As Double
            Public r As Double
            Public F As Double
            Public c As Double
            Public SG As Double
            Public Lmin As Double
        End Structure

#End Region

#Region "TYPE 34"

        '''<summary>
        '''represents a TYPE 34 component
        '''</summary>
        Public Structure TYPE34
            ''' <summary>
            ''' TYPE34 holds D together with d1, d2 and d4. Since case is ignored, d1 may be written
            ''' D1, and a new field d would clash with D.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public L As Double
            Public A As Double
            Public C As Double
            Public B As Double
            Public D As Double
            Public d1 As Double
            Public d2 As Double
            Public d4 As Double
            Public Er As Double
            Public F As Double
            Public s As Double
            Public t1 As Double
            Public H As Double
            Public K As Double
            Public N1 As Double
        End Structure

#End Region

#Region "TYPE 35"

        '''<summary>
        '''represents a TYPE 35 component
        '''</summary>
        Public Structure TYPE35
            ''' <summary>
            ''' Filling these Doubles from text depends on culture: with default settings,
            ''' Double.Parse("1,5") under an English culture returns 15, because the comma is taken
            ''' as a group separator. Parse with CultureInfo.InvariantCulture when the source text
            ''' uses a fixed format.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public l As Double
            Public B As Double
            Public i As Double
            Public PL As Double
            Public Q As Double
            Public F As Double
            Public e As Double
        End Structure

#End Region

#Region "TYPE 36"

        '''<summary>
        '''represents a TYPE 36 component
        '''</summary>
        Public Structure TYPE36
            ''' <summary>
            ''' Dim rows(9) As TYPE36 creates ten elements, because VB array bounds are inclusive.
            ''' Each element already holds Nothing strings and fifteen zeros, with no New needed per
            ''' element.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public DA As Double
            Public a As Double
            Public d As Double
            Public D1 As Double
            Public e As Double
            Public s As Double
            Public B5 As Double
            Public B7 As Double
            Public H8 As Double
            Public L12 As Double
            Public g As Double
            Public h As Double
            Public HS As Double
            Public HR As Double
            Public b3 As Double
        End Structure

#End Region

#Region "TYPE 37"

        '''<summary>
        '''represents a TYPE 37 component
        '''</summary>
        Public Structure TYPE37
            ''' <summary>
            ''' B, b1 and B4 in TYPE37 are three fields, and rec.B1 reads b1 since case is ignored.
            ''' DA and EB are likewise single names, not combinations of other fields.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public DA As Double
            Public a As Double
            Public c As Double
            Public m As Double
            Public e As Double
            Public B As Double
            Public EB As Double
            Public h As Double
            Public k As Double
            Public P As Double
            Public b1 As Double
            Public v As Double
            Public w As Double
            Public B4 As Double
        End Structure

#End Region

#Region "TYPE 39"

        '''<summary>
        '''represents a TYPE 39 component
        '''</summary>
        Public Structure TYPE39
            ''' <summary>
            ''' TYPE39 and TYPE30 both have a, B, d and E_mid, but they share no interface or base
            ''' type beyond ValueType. One routine cannot read E_mid from either type without
            ''' overloads, reflection or late binding.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public B As Double
            Public d As Double
            Public m As Double
            Public E_mid As Double
        End Structure

#End Region

#Region "TYPE 3L"

        '''<summary>
        '''represents a TYPE 3L component
        '''</summary>
        Public Structure TYPE3L
            ''' <summary>
            ''' Storing a TYPE3L in an Object variable or an ArrayList boxes a copy. Later changes
            ''' to the original variable are not seen through the Object, and CType(obj, TYPE3L)
            ''' returns a further copy.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public DA As Double
            Public B1 As Double
            Public F As Double
            Public N As Double
        End Structure

#End Region

#Region "TYPE 40"

        '''<summary>
        '''represents a TYPE 40 component
        '''</summary>
        Public Structure TYPE40
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public B As Double
            Public D2 As Double
            Public DA As Double
        End Structure

#End Region

#Region "TYPE 41_1"

        '''<summary>
        '''represents a TYPE 41_1 component
        '''</summary>
        Public Structure TYPE41_1
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public h As Double
            Public c As Double
            Public g As Double
            Public r As Double
            Public t As Double
        End Structure

#End Region

#Region "TYPE 41_3"

        '''<summary>
        '''represents a TYPE 41_3 component
        '''</summary>
        Public Structure TYPE41_3
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public r As Double
            Public RA As Double
            Public R1 As Double
            Public t As Double
            Public c As Double
            Public g As Double
            Public a1 As Double
            Public a2 As Double
        End Structure

#End Region

#Region "TYPE 42"

        '''<summary>
        '''represents a TYPE 42 component
        '''</summary>
        Public Structure TYPE42
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public B As Double
            Public s As Double
            Public c As Double
            Public D2 As Double
            Public e As Double
            Public F As Double
        End Structure

#End Region

#Region "TYPE 4200"

        '''<summary>
        '''represents a TYPE 4200 component
        '''</summary>
        Public Structure TYPE4200
            ''' <summary>
            ''' TYPE4200 is a separate type from TYPE42 and TYPE42_17 despite the shared digits. It
            ''' holds only B and T after the four strings.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public B As Double
            Public T As Double
        End Structure

#End Region

#Region "TYPE 42_17"

        '''<summary>
        '''represents a TYPE 42_17 component
        '''</summary>
        Public Structure TYPE42_17
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public B As Double
            Public g As Double
            Public F As Double
            Public s As Double
            Public a As Double
        End Structure

#End Region

#Region "TYPE 43"

        '''<summary>
        '''represents a TYPE 43 component
        '''</summary>
        Public Structure TYPE43
            ''' <summary>
            ''' TYPE43 has c and C1, D1 and D2, all distinct. rec.C1 and rec.c1 name the same field,
            ''' but c itself stays separate from C1.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public B As Double
            Public s As Double
            Public c As Double
            Public C1 As Double
            Public D1 As Double
            Public D2 As Double
            Public e As Double
            Public F As Double
        End Structure

#End Region

#Region "TYPE 44"

        '''<summary>
        '''represents a TYPE 44 component
        '''</summary>
        Public Structure TYPE44
            ''' <summary>
            ''' In TYPE44, BE is a single two-letter name, not B combined with e, so BE, B and e
            ''' each store their own value. The same holds for GT beside t.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public DA As Double
            Public e As Double
            Public a As Double
            Public BE As Double
            Public h As Double
            Public d As Double
            Public c As Double
            Public B As Double
            Public F As Double
            Public s As Double
            Public t As Double
            Public D1 As Double
            Public GT As Double
        End Structure

#End Region

#Region "TYPE 44_5"

        '''<summary>
        '''represents a TYPE 44_5 component
        '''</summary>
        Public Structure TYPE44_5
            ''' <summary>
            ''' TYPE44_5 holds thirty Double fields, 240 bytes of numbers. Sending it to any method
            ''' or lambda parameter declared ByVal copies all of them each time. s, s1, s2 and s3
            ''' are four independent fields.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public a1 As Double
            Public b1 As Double
            Public C1 As Double
            Public f1 As Double
            Public G1 As Double
            Public k1 As Double
            Public Q1 As Double
            Public U1 As Double
            Public s As Double
            Public n2 As Double
            Public s1 As Double
            Public s2 As Double
            Public A4 As Double
            Public B4 As Double
            Public C4 As Double
            Public D4 As Double
            Public e4 As Double
            Public f4 As Double
            Public t As Double
            Public A5 As Double
            Public C5 As Double
            Public D5 As Double
            Public E5 As Double
            Public f5 As Double
            Public s3 As Double
            Public DB4 As Double
            Public D1 As Double
            Public B2 As Double
            Public b3 As Double
        End Structure

#End Region

#Region "TYPE 45"

        '''<summary>
        '''represents a TYPE 45 component
        '''</summary>
        Public Structure TYPE45
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public l As Double
            Public c As Double
            Public a As Double
            Public D2 As Double
            Public D1 As Double
            Public y As Double
            Public x As Double
            Public F As Double
            Public s As Double
            Public e As Double
            Public B As Double
        End Structure

#End Region

#Region "TYPE 46"

        '''<summary>
        '''represents a TYPE 46 component
        '''</summary>
        Public Structure TYPE46
            ''' <summary>
            ''' TYPE46 and TYPE48 share l, a, c, B, s1, s, n, F, d and r. TYPE46 adds PL and SP, and
            ''' TYPE48 adds D4, but no conversion exists between them, so copying one into the other
            ''' means listing each shared field.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public l As Double
            Public a As Double
            Public c As Double
            Public B As Double
            Public s1 As Double
            Public s As Double
            Public n As Double
            Public F As Double
            Public d As Double
            Public r As Double
            Public PL As Double
            Public SP As Double
        End Structure

#End Region

#Region "TYPE 48"

        '''<summary>
        '''represents a TYPE 48 component
        '''</summary>
        Public Structure TYPE48
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public l As Double
            Public a As Double
            Public c As Double
            Public B As Double
            Public s1 As Double
            Public D4 As Double
            Public s As Double
            Public n As Double
            Public F As Double
            Public d As Double
            Public r As Double
        End Structure

#End Region

#Region "TYPE 49_0"

        '''<summary>
        '''represents a TYPE 49_0 component
        '''</summary>
        Public Structure TYPE49_0
            ''' <summary>
            ''' TYPE49_0 has the capitals A, B and C beside t and a1. rec.a is the same field as
            ''' rec.A, and a1 is separate from both.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public A As Double
            Public B As Double
            Public C As Double
            Public t As Double
            Public a1 As Double
        End Structure

#End Region

#Region "TYPE 49_1"

        '''<summary>
        '''represents a TYPE 49_1 component
        '''</summary>
        Public Structure TYPE49_1
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public B As Double
            Public s As Double
            Public c As Double
            Public D2 As Double
            Public e As Double
            Public F As Double
            Public l As Double
            Public n As Double
            Public O As Double
            Public h As Double
        End Structure

#End Region

#Region "TYPE 49_2"

        '''<summary>
        '''represents a TYPE 49_2 component
        '''</summary>
        Public Structure TYPE49_2
            ''' <summary>
            ''' TYPE49_2 keeps E1 apart from e, BB apart from B, and vFF as its own name. A new
            ''' field named b or E would collide with B or with e.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public E1 As Double
            Public a As Double
            Public BB As Double
            Public t As Double
            Public vFF As Double
            Public B As Double
            Public s As Double
            Public c As Double
            Public D2 As Double
            Public e As Double
            Public F As Double
        End Structure

#End Region

#Region "TYPE 51"

        '''<summary>
        '''represents a TYPE 51 component
        '''</summary>
        Public Structure TYPE51
            ''' <summary>
            ''' TYPE51 and TYPE52 share e, a1, c, B, s, d and D1. TYPE51 adds a2, while TYPE52 adds
            ''' l and D2, so a value of one cannot stand in for the other.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public a1 As Double
            Public c As Double
            Public B As Double
            Public s As Double
            Public a2 As Double
            Public d As Double
            Public D1 As Double
        End Structure

#End Region

#Region "TYPE 52"

        '''<summary>
        '''represents a TYPE 52 component
        '''</summary>
        Public Structure TYPE52
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public a1 As Double
            Public c As Double
            Public B As Double
            Public s As Double
            Public l As Double
            Public d As Double
            Public D1 As Double
            Public D2 As Double
        End Structure

#End Region

#Region "TYPE 53_19"

        '''<summary>
        '''represents a TYPE 53_19 component
        '''</summary>
        Public Structure TYPE53_19
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public c As Double
            Public F As Double
            Public s As Double
            Public l As Double
            Public h As Double
            Public E1 As Double
            Public a1 As Double
            Public f1 As Double
            Public H1 As Double
            Public L2 As Double
            Public D2 As Double
            Public d21 As Double
            Public n1 As Double
        End Structure

#End Region

#Region "TYPE 53_29"

        '''<summary>
        '''represents a TYPE 53_29 component
        '''</summary>
        Public Structure TYPE53_29
            ''' <summary>
            ''' TYPE53_29 declares d alongside D1 and D2, and f_s alongside F. All are distinct
            ''' identifiers, but declaring a new f would collide with F.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public c As Double
            Public F As Double
            Public d As Double
            Public D2 As Double
            Public D1 As Double
            Public f_s As Double
            Public s As Double
            Public h As Double
            Public a As Double
            Public z As Double
            Public B As Double
            Public g As Double
            Public n As Double
            Public Ages As Double
        End Structure

#End Region

#Region "TYPE 54_19"

        '''<summary>
        '''represents a TYPE 54_19 component
        '''</summary>
        Public Structure TYPE54_19
            ''' <summary>
            ''' Rmin and Rmax are independent Doubles and nothing orders them, so a record may hold
            ''' Rmin = 40 and Rmax = 25. A range test such as v &gt;= Rmin AndAlso v &lt;= Rmax then
            ''' matches nothing, so callers that need a valid range must check Rmin &lt;= Rmax
            ''' themselves.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public s As Double
            Public l As Double
            Public Rmin As Double
            Public Rmax As Double
        End Structure

#End Region

#Region "TYPE 54_29"

        '''<summary>
        '''represents a TYPE 54_29 component
        '''</summary>
        Public Structure TYPE54_29
            ''' <summary>
            ''' TYPE54_29 matches TYPE54_19 except that its first number is named Sx instead of s.
            ''' Code written against one does not compile against the other without changing that
            ''' access.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public Sx As Double
            Public l As Double
            Public Rmin As Double
            Public Rmax As Double
        End Structure

#End Region

#Region "TYPE 54_39"

        '''<summary>
        '''represents a TYPE 54_39 component
        '''</summary>
        Public Structure TYPE54_39
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public s As Double
            Public l As Double
        End Structure

#End Region

#Region "TYPE 55"

        '''<summary>
        '''represents a TYPE 55 component
        '''</summary>
        Public Structure TYPE55
            ''' <summary>
            ''' TYPE55 carries only the four shared strings, so those four are the whole content of
            ''' an instance, and a default one holds Nothing in all of them.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
        End Structure

#End Region

#Region "TYPE 56"

        '''<summary>
        '''represents a TYPE 56 component
        '''</summary>
        Public Structure TYPE56
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public d As Double
            Public c As Double
            Public B As Double
            Public s As Double
        End Structure

#End Region

#Region "TYPE 56_9"

        '''<summary>
        '''represents a TYPE 56_9 component
        '''</summary>
        Public Structure TYPE56_91
            ''' <summary>
            ''' Declared as TYPE56_91 though its region and summary read 56_9, so code must use
            ''' TYPE56_91. Like TYPE55 it holds only the four shared strings, yet the two are
            ''' distinct types that cannot be assigned to each other.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
        End Structure

#End Region

#Region "TYPE 57_11"

        '''<summary>
        '''represents a TYPE 57_11 component
        '''</summary>
        Public Structure TYPE57_11
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public OD As Double
            Public e As Double
            Public B As Double
            Public t As Double
            Public a As Double
        End Structure

#End Region

#Region "TYPE 57_12"

        '''<summary>
        '''represents a TYPE 57_12 component
        '''</summary>
        Public Structure TYPE57_12
            ''' <summary>
            ''' TYPE57_12 has exactly the fields of TYPE57_11, OD, e, B, t and a, in the same order.
            ''' The compiler still treats the two as unrelated, so an assignment between them fails
            ''' and any conversion must copy the five fields.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public OD As Double
            Public e As Double
            Public B As Double
            Public t As Double
            Public a As Double
        End Structure

#End Region

#Region "TYPE 58_12"

        '''<summary>
        '''represents a TYPE 58_12 component
        '''</summary>
        Public Structure TYPE58_12
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            ''' <summary>
            ''' Emin and Emax carry no enforced order. A default record has both at 0.0, a range of
            ''' width zero that only the value 0.0 falls inside.
            ''' </summary>
            Public Emin As Double
            Public Emax As Double
            Public Dxs As Double
            Public a As Double
            Public t As Double
        End Structure

#End Region

#Region "Type 58_3456"

        '''<summary>
        '''represents a Type 58_3456 component
        '''</summary>
        Public Structure TYPE58_3456
            ''' <summary>
            ''' Same five fields in the same order as TYPE58_12, yet a distinct type: a method
            ''' taking TYPE58_12 will not accept a TYPE58_3456 value.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public Emin As Double
            Public Emax As Double
            Public Dxs As Double
            Public a As Double
            Public t As Double
        End Structure

#End Region

#Region "TYPE 60"

        '''<summary>
        '''represents a TYPE 60 component
        '''</summary>
        Public Structure TYPE60
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public g As Double
            Public e As Double
            Public x As Double
            Public c As Double
            Public d As Double
            Public F As Double
        End Structure

#End Region

#Region "TYPE 61"

        '''<summary>
        '''represents a TYPE 61 component
        '''</summary>
        Public Structure TYPE61
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public D1 As Double
            Public k As Double
            Public F As Double
            Public L1 As Double
            Public a As Double
            Public x As Double
            Public e As Double
            Public c As Double
            Public g As Double
        End Structure

#End Region

#Region "TYPE 62"

        '''<summary>
        '''represents a TYPE 62 component
        '''</summary>
        Public Structure TYPE62
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public B As Double
            Public x As Double
        End Structure

#End Region

#Region "TYPE 63"

        '''<summary>
        '''represents a TYPE 63 component
        '''</summary>
        Public Structure TYPE63
            ''' <summary>
            ''' TYPE63's single-letter fields are the capitals M, G, S and H. Gew is a separate
            ''' three-letter name, unaffected by G.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public M As Double
            Public G As Double
            Public S As Double
            Public H As Double
            Public Gew As Double
        End Structure

#End Region

#Region "TYPE 64"

        '''<summary>
        '''represents a TYPE 64 component
        '''</summary>
        Public Structure TYPE64
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public B As Double
        End Structure

#End Region

#Region "TYPE 65"

        '''<summary>
        '''represents a TYPE 65 component
        '''</summary>
        Public Structure TYPE65
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public l As Double
            Public D2 As Double
        End Structure

#End Region

#Region "TYPE 70"

        '''<summary>
        '''represents a TYPE 70 component
        '''</summary>
        Public Structure TYPE70
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            ''' <summary>
            ''' Variante is an Integer, not a Double. Under Option Strict On, a Double cannot be
            ''' assigned to it without CInt or similar. With Option Strict Off, the implicit
            ''' conversion rounds half to even, so 1.5 becomes 2 and 2.5 also becomes 2.
            ''' </summary>
            Public Variante As Integer
            Public D As Double
            Public DA As Double
            Public A As Double
            Public B As Double
            Public C As Double
            Public H As Double
            ''' <summary>
            ''' Gln is an Integer while Gla and Glb are Double, so Gla * Gln widens to Double.
            ''' Converting a Double above 2,147,483,647 into Gln, for example CInt(3.0E9), throws
            ''' OverflowException.
            ''' </summary>
            Public Gln As Integer
            Public Gla As Double
            Public Glb As Double
        End Structure

#End Region

#Region "TYPE 70_old"

        '''<summary>
        '''represents a TYPE 70_old component
        '''</summary>
        Public Structure TYPE70_OLD
            ''' <summary>
            ''' TYPE70_OLD has only t and L1 after the strings and none of TYPE70's fields. It is
            ''' therefore not a reduced form of TYPE70 in code, and each type has to be filled on
            ''' its own.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public t As Double
            Public L1 As Double
        End Structure

#End Region

#Region "TYPE 71"

        '''<summary>
        '''represents a TYPE 71 component
        '''</summary>
        Public Structure TYPE71
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public a As Double
            Public a1 As Double
            Public b1 As Double
            Public F As Double
            Public t As Double
            Public U As Double
            Public L1 As Double
            Public n As Double
            Public ANZ As Double
        End Structure

#End Region

#Region "TYPE 72"

        '''<summary>
        '''represents a TYPE 72 component
        '''</summary>
        Public Structure TYPE72
            ''' <summary>
            ''' TYPE72 has the same two Double fields as TYPE64, a and B, but is a separate type. A
            ''' routine serving both must be written for each type or take the two numbers directly.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public B As Double
        End Structure

#End Region

#Region "TYPE 73"

        '''<summary>
        '''represents a TYPE 73 component
        '''</summary>
        Public Structure TYPE73
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public e As Double
            Public k As Double
            Public D1 As Double
            Public g As Double
            Public h As Double
            Public F As Double
            Public c As Double
        End Structure

#End Region

#Region "TYPE 74"

        '''<summary>
        '''represents a TYPE 74 component
        '''</summary>
        Public Structure TYPE74
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public a As Double
        End Structure

#End Region

#Region "TYPE 75"

        '''<summary>
        '''represents a TYPE 75 component
        '''</summary>
        Public Structure TYPE75
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public a As Double
            Public e As Double
            Public c As Double
            Public s As Double
        End Structure

#End Region

#Region "TYPE 76_0"

        '''<summary>
        '''Represents a Type76_0 component.
        '''</summary>
        Public Structure TYPE760
            ''' <summary>
            ''' k1 to k5 are five separate fields, not an array, so code cannot loop over them by
            ''' index. Reading them in turn means naming each field explicitly.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public c As Double
            Public bmin As Double
            Public tmax As Double
            Public s As Double
            Public a1 As Double
            Public a2 As Double
            Public k1 As Double
            Public k2 As Double
            Public k3 As Double
            Public k4 As Double
            Public k5 As Double
        End Structure

#End Region

#Region "TYPE 76_1"

        '''<summary>
        '''Represents a TYPE76_1 component.
        '''</summary>
        Public Structure TYPE761

            ''' <summary>
            ''' TYPE761 adds bmax, x, Lmin, Lmax, e, E_x and a to the TYPE760 names and drops a1 and
            ''' a2. It is still unrelated to TYPE760, so neither converts to the other.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public c As Double
            Public bmin As Double
            Public bmax As Double
            Public x As Double
            Public tmax As Double
            ''' <summary>
            ''' The bmin/bmax and Lmin/Lmax pairs are unordered in the same way as Rmin and Rmax in
            ''' TYPE54_19, so each pair needs its own check before being used as a range.
            ''' </summary>
            Public Lmin As Double
            Public Lmax As Double
            Public e As Double
            ''' <summary>
            ''' E_x is one identifier and does not collide with e, but a field named E would, since
            ''' case is ignored.
            ''' </summary>
            Public E_x As Double
            Public s As Double
            Public a As Double
            Public k1 As Double
            Public k2 As Double
            Public k3 As Double
            Public k4 As Double
            Public k5 As Double
        End Structure

#End Region

#Region "TYPE 77"

        '''<summary>
        '''Represents a TYPE77 component
        '''</summary>
        Public Structure TYPE77
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            ''' <summary>
            ''' LG_intern is the only Integer in TYPE77. Mixing it with the Double fields, as in e +
            ''' LG_intern, widens to Double. Dividing two Integers with / also yields a Double, so 7
            ''' / 2 gives 3.5, and only \ gives 3.
            ''' </summary>
            Public LG_intern As Integer
            Public e As Double
            Public B As Double
            Public c As Double
            Public r As Double
            Public R1 As Double
            Public t As Double
        End Structure

#End Region

#Region "TYPE 78"

        '''<summary>
        '''represents a TYPE 78 component
        '''</summary>
        Public Structure TYPE78
            ''' <summary>
            ''' TYPE78 holds seventeen Doubles, 136 bytes per copy. B, B_x and x are three separate
            ''' fields, and Ri is a single name distinct from r-free neighbours such as R.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public B As Double
            Public e As Double
            Public v As Double
            Public m As Double
            Public c As Double
            Public Ri As Double
            Public d As Double
            Public h As Double
            Public s As Double
            Public O As Double
            Public U As Double
            Public j As Double
            Public g As Double
            Public F As Double
            Public w As Double
            Public x As Double
            Public B_x As Double
        End Structure

#End Region

#Region "TYPE 79_11"

        '''<summary>
        '''represents a TYPE 79_11 component
        '''</summary>
        Public Structure TYPE79_11
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public Lmax As Double
            Public x As Double
            Public a As Double
            Public h As Double
            Public H1 As Double
            Public U As Double
            Public e As Double
        End Structure

#End Region

#Region "TYPE 79_15"

        '''<summary>
        '''represents a TYPE 79_15 component
        '''</summary>
        Public Structure TYPE79_15
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public Lmax As Double
            Public e As Double
            Public B As Double
            ''' <summary>
            ''' Pt is the only String here after the shared four, while PH, PB, PD and the
            ''' T3-prefixed fields are Double. A default record has Pt = Nothing, which Len(Pt)
            ''' reports as 0.
            ''' </summary>
            Public Pt As String
            Public PH As Double
            Public PB As Double
            Public PD As Double
            Public T3PH As Double
            Public T3PB As Double
            Public T3PD As Double
        End Structure

#End Region

#Region "TYPE 79_19"

        '''<summary>
        '''represents a TYPE 79_19 component
        '''</summary>
        Public Structure TYPE79_19
            ''' <summary>
            ''' TYPE79_19 holds only e and Lmax. With Lmax defaulting to 0.0, a test such as length
            ''' &lt;= Lmax rejects every positive length until Lmax is assigned.
            ''' </summary>
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public Lmax As Double
        End Structure

#End Region

#Region "TYPE 79_34_39"
        '''<summary>
        '''represents a TYPE 79_34_39 component
        '''</summary>
        Public Structure TYPE79_34_39
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public l As Double
            Public U As Double
            Public w As Double
            Public s As Double
            Public B As Double
            Public e As Double
            Public r As Double
            Public c As Double
            Public v As Double
            Public t As Double
            Public P As Double
            Public Q As Double
        End Structure
#End Region

#Region "TYPE 79_37"

        '''<summary>
        '''represents a TYPE 79_37 component
        '''</summary>
        Public Structure TYPE79_37
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            Public e As Double
            Public Lmax As Double
            Public a As Double
            Public B As Double
            Public s As Double
        End Structure

#End Region

#Region "TYPE DUMMY"

        '''<summary>
        '''represents a TYPEDUMMY component
        '''</summary>
        Public Structure TYPEDUMMY
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            ''' <summary>
            ''' TYPEDUMMY has one Double, dummy, after the shared strings. A default instance is all
            ''' zeros and Nothing, as with every other structure here.
            ''' </summary>
            Public dummy As Double
        End Structure
#End Region

#Region "TYPE__IP"

        '''<summary>
        '''represents a TYPE__IP component
        '''</summary>
        Public Structure TYPE__IP
            Public TypNr As String
            Public CAT_METRIC As String
            Public CAT_IMPERIAL As String
            Public IS_NUCLEAR As String
            ''' <summary>
            ''' The double underscore in TYPE__IP is part of the type name. Its field b and the
            ''' field B42 are distinct, but a field B could not be added beside b, since the two
            ''' names would collide.
            ''' </summary>
            Public DA As Double
            Public b As Double
            Public B42 As Double
            Public T As Double
        End Structure
#End Region

    End Module
End Namespace
