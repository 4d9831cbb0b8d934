' Provides the Firebird implementation of the catalog's 3D-data database layer, with one cached
' instance per catalog name. Connection settings come from a registry key named after the catalog
' version, and they select either a remote-server or an embedded-server connection string.
' InitBeforeCreateDbConnection hooks assembly resolution so that the Firebird client DLL can be
' loaded from a folder named in the registry. It should run before any code first needs the
' Firebird types. The factory methods then build the connection, commands bound to the base
' class's m_conn, and data adapters.
Imports FirebirdSql.Data.FirebirdClient

Imports DRALAVIK.Catalog.ThreeD.Database
Imports Microsoft.Win32
Imports DRALAVIK.Utilities.Logging

Public Module FirebirdDatabase
    Public NotInheritable Class Firebird3DdataDB
        Inherits CustomPart3DdataDB

#Region " Instances "
        ''' <summary>
        ''' ServerType values for the provider: "0" is a normal server connection and "1" is the
        ''' embedded engine.
        ''' </summary>
        Private Const REAL_SERVER = "0"c
        Private Const EMBEDDED_SERVER = "1"c
        ''' <summary>
        ''' Cache keyed by catalog name using the default case-sensitive comparer, so "A" and "a"
        ''' get separate instances.
        ''' </summary>
        Private Shared m_dicInstances As New Dictionary(Of String, Firebird3DdataDB)()
#End Region

        ''' <summary>
        ''' Returns the cached instance for a catalog, creating and storing it on first request, so
        ''' repeated calls with the same name share one object and one m_conn.
        ''' </summary>
        Public Shared Shadows Function GetInstance(CurrentCatalog As String) As CustomPart3DdataDB
            Dim res As Firebird3DdataDB = Nothing

            If m_dicInstances.ContainsKey(CurrentCatalog) Then
                res = m_dicInstances(CurrentCatalog)
            Else
                res = New Firebird3DdataDB(CurrentCatalog)
                m_dicInstances.Add(CurrentCatalog, res)
            End If
            Return res
        End Function

        Public Overrides ReadOnly Property order_by_TypNr() As String
            Get
                ' Sorts by the first column of the select list, whatever that column is named.
                Return "order by 1"
            End Get
        End Property

#Region " Private "
        Public Sub New(CurrentCatalog As String)
            ' Calling this directly bypasses the instance cache in GetInstance.
            MyBase.New(CurrentCatalog)
        End Sub
#End Region

#Region " CustomPart3DdataDB "
        Private Function ServerConnectionString(User As String, Password As String, Database As String, DataSource As String, Port As String) As String
            Const Dialect As Integer = 3
            Const Role As String = "NONE"
            Const Connection_lifetime As String = ""
            Const Pooling As Integer = 15
            Const MinPoolSize As Boolean = True
            Const MaxPoolSize As Integer = 0
            Const PoolSize As Integer = 50
            Const PacketSize As Integer = &H2000 '(8192)
            ' Builds the remote-server string from registry values plus fixed dialect, pooling and
            ' packet settings, with ServerType set to REAL_SERVER.
            Return String.Format("User={0};Password={1};Database={2};DataSource={3};Port={4};Dialect={5};Charset={6};Role={7};Connection lifetime={8};" &
                            "Pooling={9};MinPoolSize={10};MaxPoolSize={11};Packet Size={12};ServerType={13}", _
                            User, Password, Database, DataSource, Port, Dialect, Role, Connection_lifetime, Pooling, _
                                 MinPoolSize, MaxPoolSize, PoolSize, PacketSize, REAL_SERVER)
        End Function
        Private Function EmbeddedServerConnectionString(User As String, Password As String, Database As String) As String
            ' The embedded engine needs no host or port, so only the credentials and the database
            ' file go into the string.
            Return String.Format("User={0};Password={1};Database={2};Dialect=3;ServerType={3}", User, Password, Database, EMBEDDED_SERVER)
        End Function

        Private Shared Function Is64Process() As Boolean
            Logger.LogAndPrint("Is64Process : IntPtr.Size = " & IntPtr.Size.ToString)
            ' A pointer size of 8 bytes means a 64-bit process, and 4 bytes means 32-bit.
            Return (IntPtr.Size = 8)
        End Function
        Private Function AssemblyResolveEventHandler4FB(sender As Object, args As ResolveEventArgs) As System.Reflection.Assembly
            Dim objMyAssemblyName As New Reflection.AssemblyName(args.Name)
            Dim strAssemblyName As String = objMyAssemblyName.Name

            ' Accepts a match on either the simple name or the full display name, compared
            ' case-insensitively. For every other assembly it returns Nothing, so normal
            ' resolution carries on.
            If strAssemblyName.ToUpper <> "FirebirdSql.Data.FirebirdClient".ToUpper And args.Name.ToUpper <> "FirebirdSql.Data.FirebirdClient".ToUpper Then
                Return Nothing
            End If

            Dim regAppKey As RegistryKey = Registry.LocalMachine
            regAppKey = regAppKey.OpenSubKey("Software\DRALAVIK\3DCatalog")

            If IsNothing(regAppKey) Then
                Throw New Exception("Registry key ""Software\DRALAVIK\3DCatalog"" not found")
            End If

            Dim strFirebirdDllPath As String = regAppKey.GetValue("Firebird Dll Path")
            regAppKey.Close()
            ' A missing registry key or folder raises an exception from the resolve event, but a
            ' folder that lacks the DLL returns Nothing.
            If Not System.IO.Directory.Exists(strFirebirdDllPath) Then
                Throw New Exception(String.Format("AssemblyResolveEventHandler4FB: Sub folder path ""{0}"" doesn't exist!", strFirebirdDllPath))
            End If

            ' For example, a request for "FirebirdSql.Data.FirebirdClient, Version=…" loads
            ' "<Firebird Dll Path>\FirebirdSql.Data.FirebirdClient.dll".
            Dim strDllFileName As String = IO.Path.Combine(strFirebirdDllPath, strAssemblyName & ".dll")
            If Not IO.File.Exists(strDllFileName) Then
                Return Nothing
            End If
            Dim ass3D As System.Reflection.Assembly
            ass3D = System.Reflection.Assembly.LoadFrom(strDllFileName)
            Return ass3D
        End Function

        Public Overrides Sub InitBeforeCreateDbConnection()
            Dim currentDomain As AppDomain = AppDomain.CurrentDomain
            ' Registers the resolver for the whole AppDomain. It must be in place before the
            ' Firebird client types are first used.
            AddHandler currentDomain.AssemblyResolve, AddressOf AssemblyResolveEventHandler4FB
        End Sub


        Private ReadOnly Property ConnectionString As String
            Get
                Dim regAppKey As RegistryKey = Registry.LocalMachine
                Dim strConnection As String
                regAppKey = regAppKey.OpenSubKey("Software\DRALAVIK\3DCatalog\" & CatalogVersion)
                Dim strUser As String = regAppKey.GetValue("User")
                Dim strPass As String = regAppKey.GetValue("Password")
                Dim strDatabase As String = regAppKey.GetValue("Database")
                ' The registry object is converted to Boolean. A missing value becomes Nothing,
                ' which converts to False and selects server mode.
                Dim bIsEmbeddedServer As Boolean = regAppKey.GetValue("IsEmbeddedServer")

                strConnection = ""
                If bIsEmbeddedServer Then
                    strConnection = EmbeddedServerConnectionString(strUser, strPass, strDatabase)
                Else
                    Dim strServerName As String = regAppKey.GetValue("ServerName")
                    Dim strPort As String = regAppKey.GetValue("Port")

                    strConnection = ServerConnectionString(strUser, strPass, strDatabase, strServerName, strPort)
                End If
                regAppKey.Close()
                Return strConnection
            End Get
        End Property

        Public Overrides Function CreateDbConnection() As System.Data.Common.DbConnection
            Dim result As FbConnection = Nothing
            Try
                ' The connection is only constructed here and not opened. Any failure, including a
                ' missing registry key in ConnectionString, is shown and leaves the result as
                ' Nothing.
                result = New FbConnection(ConnectionString)
            Catch ex As Exception
                Logger.ShowExceptionMessage("ClassDimDataDb(data.Catalog).CreateDbConnection()", ex)
            End Try

            Return result
        End Function

        Public Overrides Function CreateDbCommandObject(strSQL As String) As System.Data.Common.DbCommand
            Dim result As FbCommand = Nothing
            Try
                result = New FbCommand()
                result.CommandText = strSQL
                ' m_conn must be an FbConnection. If the cast fails, the exception is shown and
                ' the command is returned without a connection.
                result.Connection = DirectCast(m_conn, FbConnection)
            Catch ex As Exception
                Logger.ShowExceptionMessage(ex)
            End Try
            Return result
        End Function

        Public Overrides Function InternalCreateDataAdapter() As System.Data.Common.DbDataAdapter
            Dim result As FbDataAdapter = Nothing
            Try
                ' The adapter has no commands set, so the caller must assign its SelectCommand
                ' before filling.
                result = New FbDataAdapter()
            Catch ex As Exception
                Logger.ShowExceptionMessage(ex)
            End Try
            Return result
        End Function
#End Region

    End Class
End Module
