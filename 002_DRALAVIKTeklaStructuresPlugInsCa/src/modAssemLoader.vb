' Resolves plugin assemblies that the runtime cannot find by itself, using lists kept in the
' local-machine registry. InitAssemblyLoader runs once: it first checks that the running Tekla
' Structures matches TS_Version, then hooks AssemblyResolveEventHandler into the current
' AppDomain. On each resolve request the handler re-reads the allowed assembly names and ignores
' any other name. It then merges the shared search path list with the one under the
' version-specific subkey and loads the first matching DLL it finds.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

Public Module modAssemLoader

    Public XXdddd As String = "§§§§"

    ''' <summary>
    ''' Used both for the version check and to build the registry subkey "Tekla
    ''' Structures\&lt;version&gt;", whose search paths are appended to the shared ones.
    ''' </summary>
    Public ReadOnly TS_Version As String = "21.0"


    Private KnownAssemblyNames() As String

    Private InitDone As Boolean = False


    ''' <summary>
    ''' Returning Nothing tells the runtime this handler could not supply the assembly. That happens
    ''' for unknown names, missing registry data, no file found and any exception, and every one of
    ''' these cases except the unknown name shows a message box.
    ''' </summary>
    Private Function AssemblyResolveEventHandler(ByVal sender As Object, ByVal args As System.ResolveEventArgs) As System.Reflection.Assembly
        Const RegLocalMachine As String = "Software\DRALAVIK\Velvavex4TeklaStructures"
        Dim strTsVer As String = "Tekla Structures\" & TS_Version
        Dim AsmName As String
        Dim AsmSearchPathX() As String

        Dim IsKnownAssembly As Boolean

        Dim strDebugMsg As String
        Dim RegKey As Microsoft.Win32.RegistryKey = Nothing
        Dim RegRoot As Microsoft.Win32.RegistryKey = Nothing

        Dim strNames As String
        Dim i3 As Integer
        Dim KnownName As String
        Dim AsmSearchPath2() As String
        Dim j As Integer
        Dim strEntry As String
        Dim k As Integer
        Dim dirX1 As String
        Dim f1 As String
        Dim asmX1 As System.Reflection.Assembly
        Try

            '--- get known assembly names ---

            RegKey = Registry.LocalMachine.OpenSubKey(RegLocalMachine)

            If IsNothing(RegKey) Then
                MsgBox("Registry key for Velvavex4TS not found", MsgBoxStyle.SystemModal)
                Return Nothing
            End If

            ' The names and search paths are read as string arrays and are fetched again on every
            ' resolve event, so registry edits apply to the next lookup.
            KnownAssemblyNames = RegKey.GetValue("Assembly names")

            If IsNothing(KnownAssemblyNames) Then
                MsgBox("Assembly names not found in registriy path """ & RegLocalMachine & """", MsgBoxStyle.SystemModal)
                Return Nothing
            End If

            strNames = ""
            For i3 = 0 To KnownAssemblyNames.Length - 1
                strNames = strNames & vbNewLine & """" & KnownAssemblyNames(i3) & """"
            Next


            '--- Search for assembly ---

            strDebugMsg = ""


            ' AssemblyName strips version, culture and key from the full requested name, so the
            ' known names are matched against the simple name only, ignoring case.
            Dim assemblyName As New AssemblyName(args.Name)
            AsmName = assemblyName.Name
            strDebugMsg = "Searching for assembly : """ & AsmName & """" & vbNewLine & vbNewLine & _
                                    "Known Assembly Names are" & strNames


            IsKnownAssembly = False
            For Each KnownName In KnownAssemblyNames

                If (AsmName.ToUpper = KnownName.ToUpper) Then
                    IsKnownAssembly = True
                    Exit For
                End If
            Next

            If (Not IsKnownAssembly) Then
                Return Nothing
            End If

            AsmSearchPathX = RegKey.GetValue("Assembly Search Path")

            If IsNothing(AsmSearchPathX) Then
                MsgBox("Assembly search path (1) not found in registriy", MsgBoxStyle.SystemModal)
                Return Nothing
            End If

            ' An empty shared list is reported but not fatal; the version-specific paths can still
            ' supply directories.
            If AsmSearchPathX.Length > 0 Then

                strEntry = ""
                For k = 0 To AsmSearchPathX.Length - 1
                    strEntry = strEntry & vbNewLine & """" & AsmSearchPathX(k) & """"
                Next
                strDebugMsg = strDebugMsg & vbNewLine & vbNewLine & _
                                                    "AssemblyResolveEventHandler - AssemSearchPath (shared only)" & strEntry

            Else

                MsgBox("AssemblyResolveEventHandler - AssemSearchPath (shared only) is empty", MsgBoxStyle.SystemModal)

            End If

            ' RegRoot keeps the outer key so the Finally block can close it after RegKey is
            ' replaced by the subkey, which is Nothing when the subkey is absent.
            RegRoot = RegKey
            RegKey = RegKey.OpenSubKey(strTsVer)

            If Not IsNothing(RegKey) Then

                AsmSearchPath2 = RegKey.GetValue("Assembly Search Path")

                If (Not IsNothing(AsmSearchPath2)) Then

                    j = AsmSearchPathX.Length

                    ' Appends the version-specific paths after the shared ones, so shared
                    ' directories are searched first. With 2 shared and 3 version entries, the
                    ' array grows to 5 and the new entries fill indices 2 to 4.
                    ReDim Preserve AsmSearchPathX(j + AsmSearchPath2.Length - 1)
                    For Each strEntry In AsmSearchPath2
                        AsmSearchPathX(j) = strEntry
                        j = j + 1
                    Next
                Else
                    MsgBox("Assembly search path (2) not found in registriy", MsgBoxStyle.SystemModal)
                End If

            Else
                MsgBox(String.Format("Registry sub key for Tekla Structures {0} not found ", TS_Version), MsgBoxStyle.SystemModal)
            End If

            If AsmSearchPathX.Length > 0 Then

                strEntry = ""
                For k = 0 To AsmSearchPathX.Length - 1
                    strEntry = strEntry & vbNewLine & """" & AsmSearchPathX(k) & """"
                Next
                strDebugMsg = strDebugMsg & vbNewLine & vbNewLine & _
                                                    "AssemblyResolveEventHandler - AssemSearchPath (combined)" & strEntry

            End If

            ' Blank entries and directories that do not exist are skipped; the first directory
            ' holding "<name>.dll" wins and is loaded with LoadFrom.
            For Each dirX1 In AsmSearchPathX

                If dirX1 Is Nothing Then
                    Continue For
                End If
                If dirX1 = "" Then
                    Continue For
                End If
                If Not Directory.Exists(dirX1) Then
                    Continue For
                End If

                f1 = Path.Combine(dirX1, AsmName & ".dll")
                If File.Exists(f1) Then
                    asmX1 = Assembly.LoadFrom(f1)
                    Return asmX1
                End If
            Next dirX1

            MsgBox(String.Format("Known assembly ""{0}"" not found in search paths",
                                  AsmName), MsgBoxStyle.SystemModal)

            Return Nothing


        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.SystemModal)
            Return Nothing
        Finally
            If RegRoot IsNot Nothing Then RegRoot.Close()
            If RegKey IsNot Nothing Then RegKey.Close()
        End Try

    End Function


    ''' <summary>
    ''' InitDone is set before the version check, so later calls return at once even when the first
    ''' call threw and the handler was never registered.
    ''' </summary>
    Public Sub InitAssemblyLoader(ByVal strCatalog As String)

        If (InitDone) Then
            Exit Sub
        End If
        InitDone = True

        CheckTeklaVersion()

        Dim CurrentDomain As AppDomain = AppDomain.CurrentDomain
        AddHandler CurrentDomain.AssemblyResolve, AddressOf AssemblyResolveEventHandler

    End Sub

    ''' <summary>
    ''' Only the first TS_Version.Length characters of the running version are compared, so any
    ''' version string starting with "21.0" passes. A mismatch throws ExceptionWrongVersion, which
    ''' the first Catch rethrows unchanged; any other exception from reading the version is replaced
    ''' by a new ExceptionWrongVersion.
    ''' </summary>
    Public Sub CheckTeklaVersion()
        Dim strCurrentVersion As String

        Try

            strCurrentVersion = Tekla.Structures.TeklaStructuresInfo.GetCurrentProgramVersion()

            strCurrentVersion = Left(strCurrentVersion, TS_Version.Length)

            If strCurrentVersion <> TS_Version Then
                Throw New ExceptionWrongVersion(String.Format("Assembly compiled for Tekla Structures {0}, but used Tekla Structures version is: {1} - Progra will be aborted",
                                                              TS_Version, strCurrentVersion))
            End If

        Catch ex As ExceptionWrongVersion

            Throw

        Catch ex As Exception

            Throw New ExceptionWrongVersion(String.Format("Assembly compiled for Tekla Structures {0}, but this version seems to be not running - Program will be aborted",
                                                              TS_Version))

        End Try

    End Sub

End Module
