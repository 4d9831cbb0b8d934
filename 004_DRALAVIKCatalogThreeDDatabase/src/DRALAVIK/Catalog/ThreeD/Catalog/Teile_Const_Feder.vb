Namespace Global.DRALAVIK.Catalog.ThreeD.Catalog
    ''' <summary>
    ''' Row indexes into the array LiDB_GetTypeNoList returns for spring hangers and constant
    ''' supports: the block position range (Zoffset .. OB_DIM) and the E range (E_DIM .. TOP_CON).
    ''' </summary>
    Public Enum Teile_Const_Feder
        Zoffset = 1
        OB_DIM = 2
        E_DIM = 3
        TOP_CON = 4
    End Enum
End Namespace
