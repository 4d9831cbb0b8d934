' Inherits every member of LiKonstanthängerPluginFormBase and adds none of its own.
Imports Dralavik.Catalog.ThreeD.Catalog
Imports Dralavik.Catalog.ThreeD

Public Class LiFederhängerPluginFormBase
    Inherits LiKonstanthängerPluginFormBase
End Class
