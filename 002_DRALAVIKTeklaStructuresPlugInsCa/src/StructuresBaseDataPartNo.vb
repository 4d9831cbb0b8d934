' Holds four public fields, each tagged with a StructuresField attribute that names its key;
' PartNo is bound to the lowercase key "partno", not to its field name.
Option Explicit On


Imports Tk = Tekla.Structures
Imports TkModel = Tekla.Structures.Model

Public Class StructuresBaseDataPartNo

#Region "Fields"

    <Tk.Plugins.StructuresField("Catalog")> Public Catalog As String

    <Tk.Plugins.StructuresField("partno")> Public PartNo As String

    <Tk.Plugins.StructuresField("ManualInsert")> Public ManualInsert As Integer

    <Tk.Plugins.StructuresField("Material")> Public Material As String

#End Region


End Class
