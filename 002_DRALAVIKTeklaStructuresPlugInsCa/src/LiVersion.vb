''' <summary>
''' String constants naming the catalog, the plug-in prefix and the plug-in namespace prefix.
''' </summary>
Module LiVersion
  Public Const Catalog As String         = "2020"
  Public Const CatalogPlugin As String   = "DRALAVIK_CATALOG_"
  Public Const CatalogNamespace As String= "DRALAVIK.TeklaStructures.PlugIns.Catalog."
End Module
