Imports Tekla.Structures.Dialog
Imports DRALAVIK.TeklaStructures.Catalog.PostProcessing

Partial Public Class LiType76PropForm
    Inherits LiPluginFormBase

End Class
