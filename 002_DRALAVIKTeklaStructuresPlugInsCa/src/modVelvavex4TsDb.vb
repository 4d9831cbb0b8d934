' Hands out one Firebird3DdataDB per catalog name, creating it from the catalog's database version
' stored in the registry and caching it for later calls.
Imports Microsoft.Win32
Imports DRALAVIK.Catalog.ThreeD.Database.Firebird.FirebirdDatabase

Public Module modVelvavex4TsDb

    Private Const ROOT_VELVAVEX4TS_KEY As String = "Software\DRALAVIK\Velvavex4TeklaStructures"
    Private Const CATALOG_VERSION_VALUE_NAME As String = "Catalog Version"

    Private m_dicInstances As New Dictionary(Of String, Firebird3DdataDB)

    ''' <summary>
    ''' Reads "Catalog Version" under the catalog's own subkey; a missing subkey throws, while a
    ''' missing value yields Nothing.
    ''' </summary>
    Private Function CatalogDbVersion(catalog As String) As String
        Dim strDbVersion As String
        Dim reg As RegistryKey = Registry.LocalMachine

        Dim strInstallationLocationKey As String = ROOT_VELVAVEX4TS_KEY & "\" & catalog

        Dim subReg As RegistryKey = reg.OpenSubKey(strInstallationLocationKey)
        If IsNothing(subReg) Then
            Throw New System.Exception("registry key """ & strInstallationLocationKey & """ not found")
        End If

        strDbVersion = subReg.GetValue(CATALOG_VERSION_VALUE_NAME)
        Return strDbVersion
    End Function

    ''' <summary>
    ''' An empty catalog name is treated as "2010", and keys are compared case-sensitively. If
    ''' reading the version throws, the exception reaches the caller and nothing is cached, so the
    ''' next call tries again.
    ''' </summary>
    Public Function DimDataDb(catalog As String) As DRALAVIK.Catalog.ThreeD.Database.Firebird.FirebirdDatabase.Firebird3DdataDB
        Dim oInstance As DRALAVIK.Catalog.ThreeD.Database.Firebird.FirebirdDatabase.Firebird3DdataDB = Nothing
        If (catalog = "") Then
            catalog = "2010"
        End If
        If m_dicInstances.ContainsKey(catalog) Then
            oInstance = m_dicInstances.Item(catalog)
        Else
            oInstance = DRALAVIK.Catalog.ThreeD.Database.Firebird.FirebirdDatabase.Firebird3DdataDB.GetInstance(CatalogDbVersion(catalog))
            m_dicInstances.Add(catalog, oInstance)
        End If
        Return oInstance
    End Function

End Module
