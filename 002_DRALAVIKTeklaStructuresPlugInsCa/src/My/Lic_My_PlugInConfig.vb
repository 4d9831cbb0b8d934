' Keeps the plug-in's settings in two XML files, both in a folder named after the running
' assembly: a machine-wide common file with the database connection values, and a per-user file
' with display and behaviour options. Initialize loads the common file and then the user file; a
' missing file is replaced by a default object that is written out at once. The shared properties
' read and write the loaded objects directly, so Initialize must run before any of them is used. A
' change reaches disk only when saveGlobalSettings or saveUserSettings is called, and errors while
' loading or saving are logged and shown rather than rethrown.
Imports DRALAVIK.Utilities.Logging
Imports DRALAVIK.Utilities.Localization

Namespace My

    ''' <summary>
    ''' Plain data holder for the common file. XmlSerializer writes each public read/write property
    ''' as an element, and because the fields default to empty strings, a new instance serializes
    ''' empty elements.
    ''' </summary>
    Public Class ClsVelvavex4AcadGlobalXmlConfig
#Region "members"
        Private m_DatabaseName As String = ""
        Private m_DatabasePassword As String = ""
        Private m_DbEngineType As String = ""
        Private m_DBserver As String = ""

#End Region


#Region "Properties"
        Public Property DatabaseName() As String
            Get
                Return m_DatabaseName
            End Get
            Set(value As String)
                m_DatabaseName = value
            End Set
        End Property

        Public Property DatabasePassword() As String
            Get
                Return m_DatabasePassword
            End Get
            Set(value As String)
                m_DatabasePassword = value
            End Set
        End Property

        Public Property DbEngineType() As String
            Get
                Return m_DbEngineType
            End Get
            Set(value As String)
                m_DbEngineType = value
            End Set
        End Property

        Public Property DBserver() As String
            Get
                Return m_DBserver
            End Get
            Set(value As String)
                m_DBserver = value
            End Set
        End Property

#End Region
    End Class

    ''' <summary>
    ''' Class acessing the VelvavexAcadPlugIn specific settings in the global and the users configuration file
    ''' </summary>
    ''' <remarks></remarks>
    Public Class VelvavexAcadPlugInSettings
#Region "members"

        ''' <summary>
        ''' Shared initializers run in declaration order, so m_SubDir must stay above the names
        ''' built from it. An assembly "X.dll" gives the folder "DRALAVIK\X\".
        ''' </summary>
        Private Shared m_SubDir As String = "DRALAVIK\" & System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\"
        ''' <summary>
        ''' These names are relative paths, so the same subfolder is used in both the machine-wide
        ''' and the per-user location below.
        ''' </summary>
        Private Shared m_CommonConfigFileName As String = m_SubDir & "VelvavexPlugInCommonSettings.XML"
        Private Shared m_UserConfigFileName As String = m_SubDir & "VelvavexPlugInUserSettings.XML"

        ''' <summary>
        ''' The common file sits under the application data folder shared by all users of the
        ''' machine, and the user file below sits under the current user's roaming application data
        ''' folder.
        ''' </summary>
        Private Shared m_GlobalConfigFile As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), m_CommonConfigFileName)
        Private Shared m_UserConfigFile As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), m_UserConfigFileName)

#End Region

#Region "Functions"
        ''' <summary>
        ''' Writes m_GlobalConfig to the common file, creating its folder first; an existing file is
        ''' overwritten.
        ''' </summary>
        Public Shared Sub saveGlobalSettings()
            Try
                Dim aDir As String = System.IO.Path.GetDirectoryName(m_GlobalConfigFile)
                ' A failure to create the folder is reported here. The write below is still
                ' attempted and reports its own error if it fails.
                If Not System.IO.Directory.Exists(aDir) Then
                    System.IO.Directory.CreateDirectory(aDir)
                End If
            Catch x As Exception
                Logger.LogAndPrint(x)
                Logger.ShowExceptionMessage(Translator.Translate("albl_CanTCreateDirectoryForCommonSettingsFile"), x)
            End Try
            Try
                Dim aSerializer As New System.Xml.Serialization.XmlSerializer(GetType(ClsVelvavex4AcadGlobalXmlConfig))

                Dim aWriter As System.Xml.XmlTextWriter
                ' A UTF8Encoding created without arguments writes no byte order mark; the output
                ' is indented by one tab per level.
                aWriter = New Xml.XmlTextWriter(m_GlobalConfigFile, New System.Text.UTF8Encoding())
                aWriter.Formatting = System.Xml.Formatting.Indented
                aWriter.Indentation = 1
                aWriter.IndentChar = CChar(vbTab)

                aSerializer.Serialize(aWriter, m_GlobalConfig)

                aWriter.Close()
            Catch x As Exception
                Logger.LogAndPrint(x)
                Logger.ShowExceptionMessage(x)
            End Try

        End Sub

        ''' <summary>
        ''' Same steps as saveGlobalSettings, applied to m_UserConfig and the per-user file.
        ''' </summary>
        Public Shared Sub saveUserSettings()
            Try
                Dim aDir As String = System.IO.Path.GetDirectoryName(m_UserConfigFile)
                If Not System.IO.Directory.Exists(aDir) Then
                    System.IO.Directory.CreateDirectory(aDir)
                End If
            Catch x As Exception
                Logger.LogAndPrint(x)
                Logger.ShowExceptionMessage(Translator.Translate("albl_CanTCreateDirectoryForUserSettingsFile"), x)
            End Try
            Try
                Dim aSerializer As New System.Xml.Serialization.XmlSerializer(GetType(ClsVelvavex4AcadUserXmlConfig))

                Dim aWriter As System.Xml.XmlTextWriter
                aWriter = New System.Xml.XmlTextWriter(m_UserConfigFile, New System.Text.UTF8Encoding())
                aWriter.Formatting = System.Xml.Formatting.Indented
                aWriter.Indentation = 1
                aWriter.IndentChar = CChar(vbTab)

                aSerializer.Serialize(aWriter, m_UserConfig)

                aWriter.Close()
            Catch x As Exception
                Logger.LogAndPrint(x)
                Logger.ShowExceptionMessage(x)
            End Try

        End Sub

        ''' <summary>
        ''' Replaces m_GlobalConfig with the contents of the common file. If reading fails, the
        ''' error is reported and m_GlobalConfig keeps whatever it held before.
        ''' </summary>
        Public Shared Sub LoadGlobalSettings()
            If (System.IO.File.Exists(m_GlobalConfigFile)) Then
                Try
                    Dim aSerializer As New System.Xml.Serialization.XmlSerializer(GetType(ClsVelvavex4AcadGlobalXmlConfig))
                    Using aStream As New System.IO.FileStream(m_GlobalConfigFile, IO.FileMode.Open, IO.FileAccess.Read)
                        Dim aReader As New System.Xml.XmlTextReader(aStream)
                        ' With no resolver, no external DTDs or entities are fetched while
                        ' reading.
                        aReader.XmlResolver = Nothing
                        m_GlobalConfig = CType(aSerializer.Deserialize(aReader), ClsVelvavex4AcadGlobalXmlConfig)
                        aReader.Close()
                    End Using
                Catch x As Exception
                    Logger.LogAndPrint(x)
                    Logger.ShowExceptionMessage(x)
                End Try
            Else
                ' On the first run, a default object with empty database values is written out so
                ' the file exists for later edits and loads.
                m_GlobalConfig = New My.ClsVelvavex4AcadGlobalXmlConfig
                saveGlobalSettings()
            End If
        End Sub

        ''' <summary>
        ''' Mirror of LoadGlobalSettings for the per-user file and m_UserConfig.
        ''' </summary>
        Public Shared Sub LoadUserSettings()
            If (System.IO.File.Exists(m_UserConfigFile)) Then
                Try
                    Dim aSerializer As New System.Xml.Serialization.XmlSerializer(GetType(ClsVelvavex4AcadUserXmlConfig))
                    Using aStream As New System.IO.FileStream(m_UserConfigFile, IO.FileMode.Open)
                        Dim aReader As New System.Xml.XmlTextReader(aStream)
                        aReader.XmlResolver = Nothing
                        m_UserConfig = CType(aSerializer.Deserialize(aReader), ClsVelvavex4AcadUserXmlConfig)
                        aReader.Close()
                    End Using
                Catch x As Exception
                    Logger.LogAndPrint(x)
                    Logger.ShowExceptionMessage(x)
                End Try
            Else
                m_UserConfig = New My.ClsVelvavex4AcadUserXmlConfig
                saveUserSettings()
            End If

        End Sub

        ''' <summary>
        ''' Common settings load first, then user settings; call this before reading any property
        ''' below.
        ''' </summary>
        Public Shared Sub Initialize()
            LoadGlobalSettings()
            LoadUserSettings()
        End Sub

#End Region

#Region "properties"
        ''' <summary>
        ''' User-file properties pass straight through to m_UserConfig; setting one changes only
        ''' memory until saveUserSettings runs.
        ''' </summary>
        Public Shared Property ChangeToModelSpace() As Boolean
            Get
                Return m_UserConfig.ChangeToModelSpace
            End Get
            Set(ByVal value As Boolean)
                m_UserConfig.ChangeToModelSpace = value
            End Set
        End Property

        Public Shared Property CurrL3Dpath() As String
            Get
                Return m_UserConfig.CurrL3Dpath
            End Get
            Set(ByVal value As String)
                m_UserConfig.CurrL3Dpath = value
            End Set
        End Property

        ''' <summary>
        ''' Database properties go to m_GlobalConfig and persist through saveGlobalSettings, which
        ''' writes the common file shared by every user of the machine.
        ''' </summary>
        Public Shared Property DatabaseName() As String
            Get
                Return m_GlobalConfig.DatabaseName
            End Get
            Set(ByVal value As String)
                m_GlobalConfig.DatabaseName = value
            End Set
        End Property

        Public Shared Property DatabasePassword() As String
            Get
                Return m_GlobalConfig.DatabasePassword
            End Get
            Set(ByVal value As String)
                m_GlobalConfig.DatabasePassword = value
            End Set
        End Property

        Public Shared Property DbEngineType() As String
            Get
                Return m_GlobalConfig.DbEngineType
            End Get
            Set(ByVal value As String)
                m_GlobalConfig.DbEngineType = value
            End Set
        End Property


        Public Shared Property DBserver() As String
            Get
                Return m_GlobalConfig.DBserver
            End Get
            Set(ByVal value As String)
                m_GlobalConfig.DBserver = value
            End Set
        End Property

        Public Shared Property ExportPath() As String
            Get
                Return m_UserConfig.ExportPath
            End Get
            Set(ByVal value As String)
                m_UserConfig.ExportPath = value
            End Set
        End Property

        Public Shared Property HangermarkFontHeight() As Integer
            Get
                Return m_UserConfig.HangermarkFontHeight
            End Get
            Set(ByVal value As Integer)
                m_UserConfig.HangermarkFontHeight = value
            End Set
        End Property

        Public Shared Property HangermarkVisible() As Boolean
            Get
                Return m_UserConfig.HangermarkVisible
            End Get
            Set(ByVal value As Boolean)
                m_UserConfig.HangermarkVisible = value
            End Set
        End Property

        Public Shared Property Layer_Hangermark() As String
            Get
                Return m_UserConfig.Layer_Hangermark
            End Get
            Set(ByVal value As String)
                m_UserConfig.Layer_Hangermark = value
            End Set
        End Property

        Public Shared Property Layer_Support() As String
            Get
                Return m_UserConfig.Layer_Support
            End Get
            Set(ByVal value As String)
                m_UserConfig.Layer_Support = value
            End Set
        End Property

        Public Shared Property LoggingEnabled() As Boolean
            Get
                Return m_UserConfig.LoggingEnabled
            End Get
            Set(ByVal value As Boolean)
                m_UserConfig.LoggingEnabled = value
            End Set
        End Property

        Public Shared Property PartAsBlock() As Boolean
            Get
                Return m_UserConfig.PartAsBlock
            End Get
            Set(ByVal value As Boolean)
                m_UserConfig.PartAsBlock = value
            End Set
        End Property

        Public Shared Property Show_Hangermark() As Boolean
            Get
                Return m_UserConfig.Show_Hangermark
            End Get
            Set(ByVal value As Boolean)
                m_UserConfig.Show_Hangermark = value
            End Set
        End Property

        Public Shared Property SkipOverrideDialog() As Boolean
            Get
                Return m_UserConfig.SkipOverrideDialog
            End Get
            Set(ByVal value As Boolean)
                m_UserConfig.SkipOverrideDialog = value
            End Set
        End Property

        Public Shared Property UseGroup() As Boolean
            Get
                Return m_UserConfig.UseGroup
            End Get
            Set(ByVal value As Boolean)
                m_UserConfig.UseGroup = value
            End Set
        End Property

        Public Shared Property ZoomToSupport() As Boolean
            Get
                Return m_UserConfig.ZoomToSupport
            End Get
            Set(ByVal value As Boolean)
                m_UserConfig.ZoomToSupport = value
            End Set
        End Property

#End Region

    End Class

End Namespace
