''' <summary>
''' Holds the global and user XML configuration objects as module-level fields visible throughout
''' the project.
''' </summary>
Module PlugInXmlConfigs
    Public m_GlobalConfig As My.ClsVelvavex4AcadGlobalXmlConfig
    Public m_UserConfig As My.ClsVelvavex4AcadUserXmlConfig
End Module
