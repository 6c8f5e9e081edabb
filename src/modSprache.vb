''' <summary>
''' Loads the user-interface texts for the selected language and applies them to the main form.
''' SpracheLaden prepares a LanguageFiles folder under the all-users settings folder and copies the
''' language files into it. It then reads the chosen file as sections of plain lines into the seven
''' public lists, and calls UebersetzungLaden and CheckedLanguageMenuItem to put the texts on
''' frmHaupt. Other code reads the lists by fixed index, so each string gets its meaning from the
''' order of lines within its section. The three license functions share the private field cUeber
''' for their result, and errors are written to the debug file instead of being raised.
''' </summary>
Module modSprache

    ''' <summary>
    ''' Each list holds the lines of one section of the language file, in file order. Readers index
    ''' into them by position, so the lists are empty or short until SpracheLaden has run.
    ''' </summary>
    Public Language_Strings_For_Menu As New List(Of String)
    Public Language_Strings_For_Einstellungen As New List(Of String)
    Public Language_Strings_For_KommentareFuerMSGBOX As New List(Of String)
    Public Language_Strings_For_ProgramMapping As New List(Of String)
    Public Language_Strings_For_LizenzRequest As New List(Of String)
    Public Language_Strings_For_Lizenz As New List(Of String)
    Public Language_Strings_For_InfoUeber As New List(Of String)


    ''' <summary>
    ''' Shared result holder of the three license text functions. It is not reset, so a Volume or
    ''' Type value with no matching case returns whatever text the previous call left here.
    ''' </summary>
    Private cUeber As String


    Public Sub SpracheLaden()
        Dim Zeile As String = ""
        Dim SprachEntry As String = ""

        ' Clearing first lets SpracheLaden be called again after a language change without
        ' appending a second set of lines.
        Language_Strings_For_Menu.Clear()
        Language_Strings_For_Einstellungen.Clear()
        Language_Strings_For_KommentareFuerMSGBOX.Clear()
        Language_Strings_For_ProgramMapping.Clear()
        Language_Strings_For_LizenzRequest.Clear()
        Language_Strings_For_Lizenz.Clear()
        Language_Strings_For_InfoUeber.Clear()

        Try
            Dim Rechte As New Engine.UserAccessRights("")
            Dim RechteWorkspace As Boolean = False
            Dim Result As Boolean = False

            ' When the folder is missing, it is created only if the permission check allows it;
            ' otherwise End stops the whole application at once.
            If Not IO.Directory.Exists(APPSettings.FolderAlleUserEinstellungen & "\LanguageFiles\") Then
                Result = Rechte.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, APPSettings.FolderAlleUserEinstellungen, "MkDir")
                If Result = False Then
                    End
                Else
                    MkDir(APPSettings.FolderAlleUserEinstellungen & "\LanguageFiles\")
                End If
            End If

            Rechte = New Engine.UserAccessRights(APPSettings.FolderAlleUserEinstellungen & "LanguageFiles\")

            RechteWorkspace = Rechte.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, APPSettings.FolderAlleUserEinstellungen & "LanguageFiles\", "FileCopy")   ' Gibt es das Verzeichnis überhaupt? Wenn Nein dann hier anhalten!
            If RechteWorkspace = False Then
                End
            End If
            FileCopy(APPSettings.APPPath & "German.dll", APPSettings.FolderAlleUserEinstellungen & "LanguageFiles\German.dll")                    ' Copy Language Files to Workingfolder for
            FileCopy(APPSettings.APPPath & "English.dll", APPSettings.FolderAlleUserEinstellungen & "LanguageFiles\English.dll")                  ' Language Selection and safe Changes
            ' Copies the selected language file to resource.dll, the single file read below; for
            ' example, LanguageName "English" copies English.dll. A name with no matching file
            ' makes FileCopy throw, which skips both loading and applying the texts.
            FileCopy(APPSettings.FolderAlleUserEinstellungen & "LanguageFiles\" & APPSettings.LanguageName & ".dll", APPSettings.FolderAlleUserEinstellungen & "LanguageFiles\resource.dll")

            If IO.File.Exists(APPSettings.FolderAlleUserEinstellungen & "LanguageFiles\resource.dll") Then
                ' Despite the extension, the file is read as plain text lines.
                FileOpen(1, APPSettings.FolderAlleUserEinstellungen & "LanguageFiles\resource.dll", OpenMode.Input)                               ' Reading the Language File of the chosen Language
                Do Until EOF(1)
                    Zeile = LineInput(1)

                    ' A line containing both "[" and "]" anywhere counts as a section header; for
                    ' example, "[Menu]" splits into two parts on each bracket. Every other line is
                    ' added to the list of the last header seen.
                    Select Case (Split(Zeile, "[").Length > 1) And (Split(Zeile, "]").Length > 1)
                        Case True
                            SprachEntry = Zeile
                        Case False
                            ' Headers are compared exactly, so lines under an unknown header, or
                            ' before the first header, are dropped.
                            Select Case SprachEntry
                                Case "[Menu]"
                                    Language_Strings_For_Menu.Add(Zeile)
                                Case "[Settings]"
                                    Language_Strings_For_Einstellungen.Add(Zeile)
                                Case "[KommentareFuerMSGBOX]"
                                    Language_Strings_For_KommentareFuerMSGBOX.Add(Zeile)
                                Case "[ProgramMapping]"
                                    Language_Strings_For_ProgramMapping.Add(Zeile)
                                Case "[LicenseRequest]"
                                    Language_Strings_For_LizenzRequest.Add(Zeile)
                                Case "[License]"
                                    Language_Strings_For_Lizenz.Add(Zeile)
                                Case "[InfoUeber]"
                                    Language_Strings_For_InfoUeber.Add(Zeile)
                                Case Else
                                    'Do Nothing'
                            End Select
                    End Select
                Loop
                FileClose(1)
            End If
            ' All Languages Loaded, Searching the right one ---realy used Language---
            UebersetzungLaden()
            CheckedLanguageMenuItem()

        Catch ex As Exception
            ' Any exception ends loading at that point, so lists may be only partly filled and the
            ' form texts not applied.
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

    End Sub

    Public Function SpracheLizenzVariante() As String
        Try
            ' Volume 1 to 3 selects InfoUeber entries 12 to 14. An InfoUeber section with fewer
            ' lines throws, and the caller then gets "".
            Select Case LicenseValid.Volume
                Case 1
                    cUeber = Language_Strings_For_InfoUeber(12)
                Case 2
                    cUeber = Language_Strings_For_InfoUeber(13)
                Case 3
                    cUeber = Language_Strings_For_InfoUeber(14)
            End Select
            SpracheLizenzVariante = cUeber
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            SpracheLizenzVariante = ""
        End Try
    End Function

    Public Function SpracheLizenzDauer() As String
        Try
            ' The comparison ignores case, so "Unbegrenzt" also picks the translated word at entry
            ' 17. Any other expiry text is returned as it stands.
            If LicenseValid.ExpiryDate.ToLower = "unbegrenzt" Then
                cUeber = Language_Strings_For_InfoUeber(17)
            Else
                cUeber = LicenseValid.ExpiryDate
            End If
            SpracheLizenzDauer = cUeber
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            SpracheLizenzDauer = ""
        End Try
    End Function

    Public Function SpracheLizenzArt() As String
        Try
            ' Type 1 and 2 map to InfoUeber entries 15 and 16.
            Select Case LicenseValid.Type
                Case 1
                    cUeber = Language_Strings_For_InfoUeber(15)
                Case 2
                    cUeber = Language_Strings_For_InfoUeber(16)
            End Select
            SpracheLizenzArt = cUeber
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            SpracheLizenzArt = ""
        End Try
    End Function

    Public Function AktuellerTitel(Optional ByVal BetaVersion As Boolean = False)
        Try
            Select Case BetaVersion
                Case False
                    Return "Version " & Application.ProductVersion
                Case True
                    Return "Version " & Application.ProductVersion & " BETA"
            End Select
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
        Return ""
    End Function

    Public Sub UebersetzungLaden()
        Try
            With frmHaupt
                ' The title is the assembly name, the version text and the CPU setting in
                ' parentheses.
                .Text = My.Application.Info.AssemblyName & "  " & AktuellerTitel(APPSettings.IsBETAVersion) & "   (" & APPSettings.UsedCPU & ")"

                ' Menu entries are taken by fixed position, so the Menu section needs at least 18
                ' lines; entries 5 and 12 are not used here. A shorter section throws partway
                ' through, leaving the earlier texts set.
                .MenueDatei.Text = Language_Strings_For_Menu.Item(0)
                .MenueBeenden.Text = Language_Strings_For_Menu.Item(1)

                .MenueExtras.Text = Language_Strings_For_Menu.Item(2)
                .MenueEinstellungen.Text = Language_Strings_For_Menu.Item(3)
                .MenueMapping.Text = Language_Strings_For_Menu.Item(4)

                .MenuInfo.Text = Language_Strings_For_Menu.Item(13)
                ' Fixed text, the same in every language.
                .MenuInfoUeber.Text = "PCDMIS To Pallet Manager"
                .MenuLizenzInformationen.Text = Language_Strings_For_Menu.Item(14)

                .MenueSprache.Text = Language_Strings_For_Menu.Item(6)                  ' Language
                .MenueDeutsch.Text = Language_Strings_For_Menu.Item(7)
                .MenueEnglisch.Text = Language_Strings_For_Menu.Item(8)

                ' These three texts are stored on the status object for later display rather than
                ' shown now.
                .StatusInformations.Conected = Language_Strings_For_Menu.Item(9)       ' Connected
                .StatusInformations.NotConected = Language_Strings_For_Menu.Item(10)    ' Not Connected
                .StatusInformations.Recived = Language_Strings_For_Menu.Item(11)       ' and Waiting for XMLFile

                .lblDirekteingabeAnServer.Text = Language_Strings_For_Menu.Item(15)

                .MenuShowUserManual.Text = Language_Strings_For_Menu.Item(16)

                .grpCommunication.Text = Language_Strings_For_Menu.Item(17)
            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Public Sub CheckedLanguageMenuItem()
        Try
            With frmHaupt
                ' Both items are cleared first so that only the one matching LanguageName stays
                ' checked. Any other name leaves both unchecked.
                .MenueDeutsch.Checked = False
                .MenueEnglisch.Checked = False

                Select Case APPSettings.LanguageName  ' Ernmitteln der eingestellten Sprache
                    Case "German"
                        .MenueDeutsch.Checked = True
                    Case "English"
                        .MenueEnglisch.Checked = True
                End Select

            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

End Module
