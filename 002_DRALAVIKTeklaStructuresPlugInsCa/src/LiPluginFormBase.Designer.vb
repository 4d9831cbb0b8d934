Partial Public Class LiPluginFormBase
    Inherits Tekla.Structures.Dialog.PluginFormBase
End Class
