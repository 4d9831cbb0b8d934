' Program entry point: it picks a catalog, prepares assembly loading for that catalog, then checks
' the Tekla model and calls CreateSupport with a level read from the command line. Main stores
' GetCatalog's result in the module field before calling InitAssemblyLoader and then Run, so both
' use the same catalog. Run requires a live connection and an open model; otherwise it shows a
' translated abort message in a system-modal box.
Imports Tekla.Structures.Model

Module RunVelvavex

    ''' <summary>
    ''' The default only matters if Main is skipped, because Main overwrites this field before Run
    ''' reads it.
    ''' </summary>
    Dim mCatalog As String = "2020"

    Public Sub Main()

        Try
            mCatalog = GetCatalog("RunVelvavex")
            InitAssemblyLoader(mCatalog)
            Run()
        Catch ex As Exception
            MsgBox(ex.ToString, vbSystemModal)
        End Try
    End Sub

    Public Sub Run()
        Try
            Dim myModel As New Tekla.Structures.Model.Model

            If myModel.GetConnectionStatus = True Then
                Dim mInfo As ModelInfo = myModel.GetInfo
                If mInfo.ModelName.Length > 0 Then
                    Dim mCmdLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
                    Dim mCfg As String = ""
                    Dim i As Integer
                    ' Only the first "-cfg" that is followed by another argument counts; a "-cfg"
                    ' at the very end is ignored and mCfg stays empty.
                    For i = 0 To mCmdLineArgs.Count - 1
                        If (mCmdLineArgs(i).Equals("-cfg")) Then
                            If (i < mCmdLineArgs.Count - 1) Then
                                mCfg = mCmdLineArgs(i + 1)
                                Exit For
                            End If
                        End If
                    Next
                    ' The checks run from 5 down, so the highest digit wins: "-cfg 2_5" gives
                    ' level 5, and a value with no digit 1 to 5 leaves level 0.
                    Dim mStufe As Integer = 0
                    If mCfg.Contains("5") = True Then
                        mStufe = 5
                    ElseIf mCfg.Contains("4") = True Then
                        mStufe = 4
                    ElseIf mCfg.Contains("3") = True Then
                        mStufe = 3
                    ElseIf mCfg.Contains("2") = True Then
                        mStufe = 2
                    ElseIf mCfg.Contains("1") = True Then
                        mStufe = 1
                    End If

                    CreateSupport(mStufe, mCatalog)
                Else
                    MsgBox(DRALAVIK.Utilities.Localization.Translator.Translate("albl_AbortProgram") & vbNewLine & DRALAVIK.Utilities.Localization.Translator.Translate("albl_ModelNotOpen"), vbSystemModal)
                End If
            Else
                MsgBox(DRALAVIK.Utilities.Localization.Translator.Translate("albl_AbortProgram") & vbNewLine & DRALAVIK.Utilities.Localization.Translator.Translate("albl_NoConnectionToTekla"), vbSystemModal)
            End If
        Catch ex As Exception
            MsgBox(DRALAVIK.Utilities.Localization.Translator.Translate("albl_AbortProgram") & vbNewLine & ex.Message, vbSystemModal)
        End Try
    End Sub

    Public Function GetCatalog(ByVal exeName As String) As String
        Dim mDllName As String
        Dim mCatalog As String = "2010"
        mDllName = My.Application.Info.AssemblyName
        Dim mExeName2 As String = Environment.GetCommandLineArgs(0)
        Dim mExeName As String = System.IO.Path.GetFileName(mExeName2)
        ' If the executable name has no dot or starts with one, the assembly name is used instead.
        Dim mPosPunkt As Integer = mExeName.IndexOf(".")
        If 0 < mPosPunkt Then mDllName = mExeName.Substring(0, mPosPunkt)
        ' For example, RunVelvavex2020.exe yields catalog 2020; other names keep 2010.
        If exeName.Length + 4 <= mDllName.Length And mDllName.StartsWith(exeName) Then
            mCatalog = mDllName.Substring(exeName.Length, 4)
        End If
        Dim mCmdLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        Dim mCfg As String = ""
        Dim i As Integer
        ' A "-catalog" argument that has a value overrides the catalog taken from the name. Its
        ' value is used as given, with no check on its length or content.
        For i = 0 To mCmdLineArgs.Count - 1
            If (mCmdLineArgs(i).Equals("-catalog")) Then
                If (i < mCmdLineArgs.Count - 1) Then
                    mCatalog = mCmdLineArgs(i + 1)
                    Exit For
                End If
            End If
        Next
        Return mCatalog
    End Function
End Module
