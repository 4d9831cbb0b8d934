' Draws one cylinder along x, centred on the origin. It runs from -.b/2 to +.b/2, with .b read
' from the __IP record and LiRohrDM passed as its size argument.
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database

Module LiType__IP

    Public Sub Li__IP(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiRohrDM As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim Profile(2) As TypeDefs.Vector

        With DimDataDb(strCatalog).LiDB_GetType__IP(strLiArtikel)

            '  ***** Stiftchen *******

            Profile(0).x = -.b / 2
            Profile(0).y = 0
            Profile(0).z = 0
            ' Profile(1) mirrors Profile(0) through the origin in x.
            Profile(1).x = -Profile(0).x
            Profile(1).y = Profile(0).y
            Profile(1).z = Profile(0).z

            objs.Add(Draw3Dobjects.PlaZyl(Profile(0), Profile(1), LiRohrDM))

        End With

    End Sub

End Module
