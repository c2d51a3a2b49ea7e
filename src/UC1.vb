' Gives a hosted settings page for moving contacts between Outlook folders and files, both as
' vCard import and export and as CSV import and export. The host passes itself in through SetHost,
' and the page reaches it late-bound through m_host for OnStatusChange, SetHotHelp, engine and
' OutlookApplication. On Load the page fills captions, help texts and saved values while
' m_initializing stops those writes from marking it dirty. Later edits go through SetDirty, which
' tells the host and rebuilds the error text. Apply writes every setting with SaveSetting under
' the "VCardConverter" section, and the four action buttons refuse to run until Apply has cleared
' the dirty flag.
Imports System.Environment
Imports System.IO
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.VisualBasic
Imports ElnetoInterfaceEngine
Imports System.Text
Imports VCardConverter.VCardConverterShared
Imports ElnetoShared


''' <summary>
''' The ProgId attribute gives COM clients the name "UC1_NET.UC1" for creating this control.
''' IModulePropAPI is the contract the host drives it through: SetHost first, then LoadValues,
''' Dirty, Enabled and Apply.
''' </summary>
<System.Runtime.InteropServices.ProgId("UC1_NET.UC1")> Public Class UC1
    Implements IModulePropAPI

#Region "Member variables"

    Const cdlOFNAllowMultiselect As Integer = &H200
    Const cdlOFNExplorer As Integer = &H80000
    Const cdlOFNHelpButton As Integer = &H10
    Const cdlOFNShareAware As Integer = &H4000

    'the prop control will want to store its own local copy of the engine object
    Dim m_host As Object

    'string repositiory for multiple language support
    Dim m_langStrings As Collections.Generic.Dictionary(Of String, String)

    'the folder to import to, as well as identifying info
    Dim m_importFolder As MAPIFolder
    ''' <summary>
    ''' Target folder for the vCard import. The entry id and store id together are what YSGetFolder
    ''' resolves; the name only fills txtOutlookImportFolder. All three are saved by Apply and read
    ''' back by LoadValues.
    ''' </summary>
    Dim m_importFolderName As String
    Dim m_importFolderEntryId As String
    Dim m_importFolderStoreId As String

    ''' <summary>
    ''' Source folder for the vCard export. cmdOutlookFolder_Click sets these, cmdExport_Click
    ''' resolves them, and Apply and LoadValues persist them under the FolderName, FolderEntryId and
    ''' FolderStoreId keys.
    ''' </summary>
    Dim m_folderName As String
    Dim m_folderEntryId As String
    Dim m_folderStoreId As String

    ''' <summary>
    ''' Target folder for the CSV import, set by cmdCSVOutlookImportFolder_Click.
    ''' cmdCSVImportNow_Click compares m_importFolder against these ids before using it.
    ''' </summary>
    Dim m_importCSVFolderName As String
    Dim m_importCSVFolderEntryId As String
    Dim m_importCSVFolderStoreId As String

    ''' <summary>
    ''' Source folder for the CSV export, set by cmdExportOutlookFolder_Click and resolved fresh on
    ''' each cmdCSVExportNow_Click. These fields are saved under the OutlookFolder keys, not the
    ''' Folder keys used by the vCard export.
    ''' </summary>
    Dim m_outlookFolderToExportName As String
    Dim m_outlookFolderToExportEntryId As String
    Dim m_outlookFolderToExportStoreId As String

    'the flag used to detect state change for the dirty bit
    Dim m_isDirty As Boolean

    'used to suppress state change notifications during load and unload
    Dim m_initializing As Boolean

    'the last help context id that was used, in the sendpropmessage
    Dim m_lastHotHelp As String

    'the error state string, to pass to the host via a sethothelp() call
    Private m_errorState As String

    'collection object used to store the help text used in the hot-help feature
    Private m_helpTexts As Collections.Generic.Dictionary(Of String, String)

    Private m_hotkeyValue As Keys
    Private m_hotkeyMods As Integer

#End Region

    ''' <summary>
    ''' Every edit handler funnels here. While Load is running, m_initializing is True, so values
    ''' filled in by LoadValues neither set m_isDirty nor call the host. Otherwise the flag is set
    ''' and the host's OnStatusChange is called late-bound, so the host can read Dirty.
    ''' RefreshErrorState runs in both cases, so the export buttons and the error text follow the
    ''' current text boxes even during loading.
    ''' </summary>
    Private Sub SetDirty()
        'sets the state to dirty, notifying the container
        If (Not m_initializing) Then
            m_isDirty = True
            If (m_host IsNot Nothing) Then
                m_host.OnStatusChange()
            End If
        End If
        RefreshErrorState()
    End Sub

    ''' <summary>
    ''' Each option checkbox marks the page dirty on any change of state. Its new value only reaches
    ''' the registry when Apply runs.
    ''' </summary>
    Private Sub chkEnableExplorerButton_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkEnableExplorerButton.CheckStateChanged
        SetDirty()
    End Sub


    ''' <summary>
    ''' The mouse-move handlers pass their control's Name, which is the key LoadHelpText uses in
    ''' m_helpTexts.
    ''' </summary>
    Private Sub chkEnableExplorerButton_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkEnableExplorerButton.MouseMove
        HandleMouseMove(chkEnableExplorerButton.Name)
    End Sub

    Private Sub chkOlderVersionWanted_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOlderVersionWanted.CheckStateChanged
        SetDirty()
    End Sub

    Private Sub chkOverwritesWanted_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOverwritesWanted.CheckStateChanged
        SetDirty()
    End Sub
    Private Sub chkOverwritesWantedImport_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOverwritesWantedImport.CheckStateChanged
        SetDirty()
    End Sub
    Private Sub chkCSVOverwritesWantedImport_CheckStateChanged(sender As Object, e As EventArgs) Handles chkCSVOverwritesWantedImport.CheckStateChanged
        SetDirty()
    End Sub

    Private Sub chkExportOverwritesWanted_CheckStateChanged(sender As Object, e As EventArgs) Handles chkExportOverwritesWanted.CheckStateChanged
        SetDirty()
    End Sub
    ''' <summary>
    ''' Imports one or more .vcf files into the configured vCard import folder. The flow runs:
    ''' refuse while dirty, pick files, resolve the folder, reset the progress counters, then hand
    ''' each file to CVCard.ImportFromFile.
    ''' </summary>
    Private Sub cmdImportNow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImportNow.Click

        On Error GoTo Error_Handler
        Dim vcard As VCardConverter.VCardConverterShared.CVCard
        Dim thisFile As String

        ' The folder ids used below are the ones Apply saved, so unsaved picks would otherwise go
        ' unused. The user is told with language string 28 and nothing is imported.
        If m_isDirty Then
            MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 28), vbOKOnly, "VCard Converter")
            Exit Sub
        End If

        Dim importFolderPath As String
        ' The most recently used vCard directory is kept in its own key, MRUVCardPath. It is empty
        ' on first use, in which case the dialog keeps whatever start directory it already has.
        importFolderPath = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "MRUVCardPath", "")
        If importFolderPath <> "" Then
            OpenFileDialog1.InitialDirectory = importFolderPath
        End If
        ' Multiselect lets FileNames hold several files. Clearing FileName keeps the previous
        ' choice from being pre-filled. CheckFileExists makes the dialog itself reject names that
        ' do not exist.
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = "vcf"
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.Title = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 54)
        OpenFileDialog1.Filter = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 55)
        OpenFileDialog1.CheckFileExists = True

        Dim dr As DialogResult = OpenFileDialog1.ShowDialog()
        If dr = DialogResult.OK Then
            ' On first use nothing is cached, so the folder is looked up by its saved ids. If
            ' YSGetFolder gives back Nothing, for example when no folder was ever chosen, the If
            ' below is skipped and the click does nothing visible.
            If (m_importFolder Is Nothing) Then
                Dim engine As IEngineAPI = m_host.engine
                m_importFolder = engine.YSGetFolder(m_importFolderEntryId, m_importFolderStoreId)
                engine = Nothing
            Else
                ' The cached folder is kept only when its entry and store ids are the configured
                ' ones; a folder of the same name elsewhere is looked up again. The CSV import
                ' shares this cache and compares it against its own configured ids.
                If (m_importFolder.EntryID <> m_importFolderEntryId Or m_importFolder.StoreID <> m_importFolderStoreId) Then
                    m_importFolder = Nothing
                    Dim engine As IEngineAPI = m_host.engine
                    m_importFolder = engine.YSGetFolder(m_importFolderEntryId, m_importFolderStoreId)
                    engine = Nothing
                End If
            End If
            ' The "A" and "B" labels frame the two counters. Both counters start at "0" and are
            ' passed to the importer, which can update them as contacts are added or updated.
            If (Not m_importFolder Is Nothing) Then
                ' disable the button as a sanity check, to prevent user from clicking it twice
                cmdImportNow.Enabled = False
                lblProgress1A.Visible = True
                lblNumberOfContacts.Visible = True
                lblNumberOfContacts.Text = "0"
                lblProgress1B.Visible = True
                lblProgress2A.Visible = True
                lblNumberOfContactsupdated.Visible = True
                lblNumberOfContactsupdated.Text = "0"
                lblProgress2B.Visible = True

                'set this directory as the default
                importFolderPath = Path.GetDirectoryName(OpenFileDialog1.FileName)
                ' With several files selected, FileName is the first of them. Since a dialog
                ' selection comes from one directory, that directory becomes the next
                ' MRUVCardPath.
                SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "MRUVCardPath", importFolderPath)
                vcard = New VCardConverter.VCardConverterShared.CVCard
                ' The importer gets the host's Outlook application before any file is read.
                vcard.olApp = m_host.OutlookApplication()
                ' Every selected file goes into the same folder with the same pair of counters, so
                ' the numbers build up across files. For example, two files of 3 and 4 new
                ' contacts end with lblNumberOfContacts showing whatever running total
                ' ImportFromFile keeps across its calls.
                For Each thisFile In OpenFileDialog1.FileNames
                    vcard.ImportFromFile(thisFile, lblNumberOfContacts, lblNumberOfContactsupdated, m_importFolder)
                Next
                ' This re-enable is reached only on success; a failure mid-loop jumps to
                ' Error_Handler, which re-enables the button itself.
                cmdImportNow.Enabled = True
            End If
        End If
        vcard = Nothing
        Return

' Any error from the dialog, the folder lookup or an import lands here. Err.Description is shown,
' and the button is re-enabled because the error may have come after it was disabled. The import
' loop stops at the failing file, so files after it in FileNames are not imported.
Error_Handler:

        CYSUtil.YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, vbOKOnly, "VCardConverter.cmdImportNow")
        cmdImportNow.Enabled = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' Imports one or more CSV files, following the same steps as cmdImportNow_Click. It differs in
    ''' using the MRUCSVPath key, dialog strings 68 and 69, the CSV import folder ids, the lblCSV
    ''' counters and ImportFromCSVFile.
    ''' </summary>
    Private Sub cmdCSVImportNow_Click(sender As Object, e As EventArgs) Handles cmdCSVImportNow.Click

        On Error GoTo Error_Handler
        Dim vcard As VCardConverter.VCardConverterShared.CVCard
        Dim thisFile As String

        If m_isDirty Then
            MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 28), vbOKOnly, "VCard Converter")
            Exit Sub
        End If

        Dim importFolderPath As String
        ' The CSV dialog remembers its directory separately from the vCard dialog, although both
        ' share OpenFileDialog1.
        importFolderPath = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "MRUCSVPath", "")
        If importFolderPath <> "" Then
            OpenFileDialog1.InitialDirectory = importFolderPath
        End If
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = "csv"
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.Title = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 68)
        OpenFileDialog1.Filter = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 69)

        OpenFileDialog1.CheckFileExists = True

        Dim dr As DialogResult = OpenFileDialog1.ShowDialog()
        If dr = DialogResult.OK Then
            ' This is the same m_importFolder as the vCard import. A folder cached there is reused
            ' here only when its ids match m_importCSVFolderEntryId and m_importCSVFolderStoreId.
            If (m_importFolder Is Nothing) Then
                Dim engine As IEngineAPI = m_host.engine
                m_importFolder = engine.YSGetFolder(m_importCSVFolderEntryId, m_importCSVFolderStoreId)
                engine = Nothing
            Else
                If (m_importFolder.EntryID <> m_importCSVFolderEntryId Or m_importFolder.StoreID <> m_importCSVFolderStoreId) Then
                    m_importFolder = Nothing
                    Dim engine As IEngineAPI = m_host.engine
                    m_importFolder = engine.YSGetFolder(m_importCSVFolderEntryId, m_importCSVFolderStoreId)
                    engine = Nothing
                End If
            End If
            If (Not m_importFolder Is Nothing) Then
                ' disable the button as a sanity check, to prevent user from clicking it twice
                cmdCSVImportNow.Enabled = False
                lblCSVProgress1A.Visible = True
                lblCSVNumberOfContacts.Visible = True
                lblCSVNumberOfContacts.Text = "0"
                lblCSVProgress1B.Visible = True
                lblCSVProgress2A.Visible = True
                lblCSVNumberOfContactsupdated.Visible = True
                lblCSVNumberOfContactsupdated.Text = "0"
                lblCSVProgress2B.Visible = True

                'set this directory as the default
                importFolderPath = Path.GetDirectoryName(OpenFileDialog1.FileName)
                ' As with vCards, the directory of the first selected file becomes the remembered
                ' CSV directory.
                SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "MRUCSVPath", importFolderPath)
                vcard = New VCardConverter.VCardConverterShared.CVCard
                vcard.olApp = m_host.OutlookApplication()
                For Each thisFile In OpenFileDialog1.FileNames
                    ' The CSV counters build up across all selected files, just as in the vCard
                    ' import.
                    vcard.ImportFromCSVFile(thisFile, lblCSVNumberOfContacts, lblCSVNumberOfContactsupdated, m_importFolder)
                Next
                cmdCSVImportNow.Enabled = True
            End If
        End If
        vcard = Nothing
        Return

Error_Handler:

        ' The button is re-enabled on error for the same reason as in the vCard import, and the
        ' failing file stops the loop.
        CYSUtil.YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, vbOKOnly, "VCardConverter.cmdCSVImportNow")
        cmdCSVImportNow.Enabled = True
        Exit Sub
    End Sub

    ''' <summary>
    ''' Lets the user choose the vCard import folder with Outlook's own folder picker through the
    ''' MAPI namespace.
    ''' </summary>
    Private Sub cmdOutlookImportFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOutlookImportFolder.Click
        Dim objApp As Microsoft.Office.Interop.Outlook.Application
        Dim objNS As [NameSpace]
        Dim objFolder As MAPIFolder
        Dim result As MsgBoxResult

        objApp = m_host.OutlookApplication()
        objNS = objApp.GetNamespace("MAPI")
        ' PickFolder gives back Nothing when the user cancels, and then all the current settings
        ' stay as they are.
        objFolder = objNS.PickFolder

        If objFolder IsNot Nothing Then
            ' A folder whose default item type is not contacts is accepted only when the user
            ' answers Yes to question 31. With No, nothing changes and the page is not marked
            ' dirty.
            If objFolder.DefaultItemType <> Microsoft.Office.Interop.Outlook.OlItemType.olContactItem Then
                result = MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 31), vbYesNo Or vbMsgBoxSetForeground, "VCard Converter")
                If result = vbYes Then
                    txtOutlookImportFolder.Text = objFolder.Name
                    m_importFolderName = objFolder.Name
                    ' The entry id and store id are what identify the folder later; the display
                    ' name can repeat across folders and stores.
                    m_importFolderEntryId = objFolder.EntryID
                    m_importFolderStoreId = objFolder.StoreID
                    SetDirty()
                End If
            Else
                txtOutlookImportFolder.Text = objFolder.Name
                m_importFolderName = objFolder.Name
                m_importFolderEntryId = objFolder.EntryID
                m_importFolderStoreId = objFolder.StoreID
                SetDirty()
            End If
        End If
        ' Focus goes back to the picker button once Outlook's dialog closes, whichever branch was
        ' taken.
        cmdOutlookImportFolder.Focus()

        objFolder = Nothing
        objNS = Nothing
        objApp = Nothing
    End Sub

    ''' <summary>
    ''' Lets the user choose the vCard export destination directory, titled with string 27.
    ''' </summary>
    Private Sub cmdSaveFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveFolder.Click
        Dim chosenFolderPath As String
        Dim parenthandle As Integer = 0
        Dim title As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 27)
        Dim nocreate As Boolean = True
        ' A parent handle of 0 and an empty start path are passed; the meaning of nocreate is
        ' decided inside YSUtil_ChooseFolder_Display. An empty result is treated as a cancel.
        chosenFolderPath = CYSUtil.YSUtil_ChooseFolder_Display(parenthandle, title, nocreate, "")

        If chosenFolderPath <> "" Then
            txtSaveFolder.Text = chosenFolderPath
        End If
        ' SetDirty runs even after a cancel, so the page becomes dirty and the action buttons wait
        ' for Apply.
        SetDirty()
    End Sub

    ''' <summary>
    ''' Chooses the vCard export source folder with the same rules as the import picker: cancel
    ''' changes nothing, and a non-contact folder needs a Yes. Setting txtOutlookFolder also raises
    ''' its TextChanged handler, so SetDirty is reached twice.
    ''' </summary>
    Private Sub cmdOutlookFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOutlookFolder.Click

        Dim objApp As Microsoft.Office.Interop.Outlook.Application
        Dim objNS As [NameSpace]
        Dim objFolder As MAPIFolder
        Dim result As MsgBoxResult

        objApp = m_host.OutlookApplication()
        objNS = objApp.GetNamespace("MAPI")
        objFolder = objNS.PickFolder

        If objFolder IsNot Nothing Then
            If objFolder.DefaultItemType <> Microsoft.Office.Interop.Outlook.OlItemType.olContactItem Then
                result = MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 31), vbYesNo Or vbMsgBoxSetForeground, "VCard Converter")
                If result = vbYes Then
                    txtOutlookFolder.Text = objFolder.Name
                    m_folderName = objFolder.Name
                    m_folderEntryId = objFolder.EntryID
                    m_folderStoreId = objFolder.StoreID
                    SetDirty()
                End If
            Else
                txtOutlookFolder.Text = objFolder.Name
                m_folderName = objFolder.Name
                m_folderEntryId = objFolder.EntryID
                m_folderStoreId = objFolder.StoreID
                SetDirty()
            End If
        End If
        cmdOutlookFolder.Focus()

        objFolder = Nothing
        objNS = Nothing
        objApp = Nothing
    End Sub

    ''' <summary>
    ''' Exports the contacts of the configured source folder as vCards into the directory typed in
    ''' txtSaveFolder.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click
        ' Blocked while dirty for the same reason as the imports, so the ids below match the saved
        ' settings.
        If m_isDirty Then
            MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 28), vbOKOnly, "VCard Converter")
            Exit Sub
        End If

        Dim engine As IEngineAPI
        Dim theFolder As Microsoft.Office.Interop.Outlook.MAPIFolder = Nothing
        engine = m_host.engine
        ' The folder is looked up fresh on each click and not cached in m_importFolder. When the
        ' lookup gives back Nothing, the export is skipped without a message.
        theFolder = engine.YSGetFolder(m_folderEntryId, m_folderStoreId)
        engine = Nothing

        If Not theFolder Is Nothing Then
            Dim vcard As New VCardConverter.VCardConverterShared.CVCard

            ' The exporter receives the language strings and the running Outlook version before
            ' ExportVCards is called.
            vcard.LangStrings = m_langStrings
            'share the export version status with the vcard object
            vcard.OutlookVersion = m_host.OutlookApplication.Version
            ' The parentheses make the text an expression, so even a ByRef parameter gets a copy
            ' and cannot change the text box. The path is passed as typed: the trailing backslash
            ' that Apply adds goes only into the saved TempPath.
            vcard.ExportVCards(theFolder, (txtSaveFolder.Text))

            vcard = Nothing
            ' GC.Collect forces a collection right after the exporter is released, so it and any
            ' Outlook wrappers it held are gathered now instead of at some later collection.
            GC.Collect()
        End If
    End Sub

    ''' <summary>
    ''' Typed edits to either path box mark the page dirty and, through SetDirty, re-check whether
    ''' the export buttons may be enabled.
    ''' </summary>
    Private Sub txtOutlookFolder_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOutlookFolder.TextChanged
        SetDirty()
    End Sub

    Private Sub txtSaveFolder_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSaveFolder.TextChanged
        SetDirty()
    End Sub
    Private Sub txtExportOutlookFolder_TextChanged(sender As Object, e As EventArgs) Handles txtExportOutlookFolder.TextChanged
        SetDirty()
    End Sub

    Private Sub txtExportSaveFolder_TextChanged(sender As Object, e As EventArgs) Handles txtExportSaveFolder.TextChanged
        SetDirty()
    End Sub
    ''' <summary>
    ''' Runs on the Load event. The order matters: language strings must be loaded before
    ''' LoadHelpText, SetControlsWithLocalStrings and LoadValues, since all three read
    ''' m_langStrings. m_initializing stays True throughout, so the values LoadValues writes into
    ''' controls do not count as edits.
    ''' </summary>
    Private Sub UserControl_Show() Handles Me.Load
        'initialize other components from the context id
        m_initializing = True

        CYSUtil.YSUtil_SetTheme(Me)
        CYSUtil.YSUtil_LoadLanguageStrings(m_langStrings, "VCardConverter")
        LoadHelpText()

        SetControlsWithLocalStrings()
        LoadValues()

        ' The error text is computed once from the loaded values, and the dirty flag is cleared
        ' before initializing ends, so the page opens clean.
        RefreshErrorState()
        m_isDirty = False
        m_initializing = False
    End Sub

    ''' <summary>
    ''' Drops the held references: the cached import folder, both dictionaries and the host.
    ''' </summary>
    Private Sub UserControl_Terminate()
        'the basic container control will blank's out the object vars itself
        m_importFolder = Nothing
        m_helpTexts = Nothing
        m_langStrings = Nothing
        m_host = Nothing
    End Sub

    ''' <summary>
    ''' Must be called before anything that reaches the host. SetDirty and HandleMouseMove check
    ''' m_host for Nothing, but the action buttons and Apply use it directly.
    ''' </summary>
    Public Sub SetHost(ByRef theHost As Object) Implements IModulePropAPI.SetHost
        'called by the prop container immediately after loading the prop control
        'the client module will be expecting a prop-control-reference, and in a
        'sub called "SetPropCtl()".  First, determine which module prop container
        'is contacting us with it's host pointer, and react accordingly
        'save a local copy of the host object for later use
        m_host = theHost
    End Sub

    ''' <summary>
    ''' The host reads this after OnStatusChange to decide whether Apply is needed. It becomes True
    ''' only through SetDirty and becomes False again after Load and after a successful Apply.
    ''' </summary>
    Public ReadOnly Property Dirty() As Boolean Implements IModulePropAPI.Dirty
        'called by the prop control/host to detect changes in the control settings
        Get
            Return m_isDirty
        End Get
    End Property

    ''' <summary>
    ''' Sets Enabled on each direct child in Controls through late binding. In Windows Forms,
    ''' children inside a disabled container also show as disabled.
    ''' </summary>
    Public WriteOnly Property Enabled() As Boolean Implements IModulePropAPI.Enabled
        'called by the prop control/host to disable the control's UI
        Set(ByVal Value As Boolean)
            Dim thisObj As Object
            For Each thisObj In Controls
                thisObj.Enabled = Value
            Next
            ' The explorer-button checkbox ends up disabled whatever Value is, just as LoadValues
            ' leaves it.
            chkEnableExplorerButton.Enabled = False

        End Set
    End Property

    ''' <summary>
    ''' Writes every setting to the registry with SaveSetting under the app title and the
    ''' "VCardConverter" section, then clears the dirty flag. If any step fails, the error handler
    ''' reports the last breadcrumb and the page stays dirty, so the action buttons stay blocked.
    ''' </summary>
    Public Sub Apply() Implements IModulePropAPI.Apply
        Dim saveDirectoryPath As String
        Dim saveCSVDirectoryPath As String
        Dim lastLineNumber As Integer = 0

        On Error GoTo Error_Handler
        'save all property options for the control
        saveDirectoryPath = txtSaveFolder.Text
        ' Paths get a trailing backslash unless they already end in "/" or "\". For example,
        ' "C:\Out" is saved as "C:\Out\" and "C:\Out\" is saved unchanged. An empty or all-blank
        ' entry is saved exactly as typed.
        If Trim(txtSaveFolder.Text) <> "" Then
            If saveDirectoryPath.EndsWith("/") Or saveDirectoryPath.EndsWith("\") Then
                ' check to make sure the path ends with "\", if at all, and if not, add it
            Else
                saveDirectoryPath = txtSaveFolder.Text & "\"
            End If
        End If

        ' lastLineNumber is a breadcrumb that the error message reports to show how far Apply got.
        lastLineNumber = 2
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "TempPath", saveDirectoryPath)
        lastLineNumber = 4
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "FolderName", m_folderName)
        lastLineNumber = 6
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "FolderEntryId", m_folderEntryId)
        lastLineNumber = 8
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "FolderStoreId", m_folderStoreId)
        lastLineNumber = 10
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportFolderName", m_importFolderName)
        lastLineNumber = 12
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportFolderEntryId", m_importFolderEntryId)
        lastLineNumber = 14
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportFolderStoreId", m_importFolderStoreId)

        lastLineNumber = 16
        saveCSVDirectoryPath = txtExportSaveFolder.Text
        If Trim(txtExportSaveFolder.Text) <> "" Then
            If saveCSVDirectoryPath.EndsWith("/") Or saveCSVDirectoryPath.EndsWith("\") Then
                ' check to make sure the path ends with "\", if at all, and if not, add it
            Else
                saveCSVDirectoryPath = txtExportSaveFolder.Text & "\"
            End If
        End If
        lastLineNumber = 6
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "SaveCSVTempPath", saveCSVDirectoryPath)
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OutlookFolderName", m_outlookFolderToExportName)
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OutlookFolderEntryId", m_outlookFolderToExportEntryId)
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OutlookFolderStoreId", m_outlookFolderToExportStoreId)
        lastLineNumber = 8
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportCSVFolderName", m_importCSVFolderName)
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportCSVFolderEntryId", m_importCSVFolderEntryId)
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportCSVFolderStoreId", m_importCSVFolderStoreId)

        'retrieve a local copy of the engine
        Dim engine As IEngineAPI = m_host.engine

        'here we'll determine which way the explorer button is switching, and if so, notify
        'the base to refresh the button
        Dim previousButtonState As Integer
        lastLineNumber = 10
        ' The old state is read before the new one is written (default 1, read back with CInt), so
        ' the module is sent "RefreshButton" only when the checkbox state really changes.
        previousButtonState = CInt(GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "EnableButton", 1))
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "EnableButton", chkEnableExplorerButton.CheckState)
        If previousButtonState <> chkEnableExplorerButton.CheckState Then
            engine.YSSendMessageToModule("VCardConverter", "RefreshButton")
        End If

        lastLineNumber = 12
        ' Option checkboxes are saved as their CheckState or as True/False. The If conditions
        ' treat any non-zero CheckState as True, so an indeterminate box also saves True.
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OlderVersionWanted", chkOlderVersionWanted.CheckState)

        If chkOverwritesWanted.CheckState Then
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OverwriteWanted", True)
        Else
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OverwriteWanted", False)
        End If

        lastLineNumber = 14
        If chkOverwritesWantedImport.CheckState Then
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OverwriteWantedImport", True)
        Else
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OverwriteWantedImport", False)
        End If
        lastLineNumber = 16
        If chkExportOverwritesWanted.CheckState Then
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ExportOverwriteWanted", True)
        Else
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ExportOverwriteWanted", False)
        End If
        lastLineNumber = 18
        If chkCSVOverwritesWantedImport.CheckState Then
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "CSVOverwriteWantedImport", True)
        Else
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "CSVOverwriteWantedImport", False)
        End If

        lastLineNumber = 20
        ' The combo shows language strings 60 to 67, which differ by language. Apply compares the
        ' shown text against each of them in order and saves a fixed name, so the stored value
        ' does not depend on the language.
        Dim bigEndianUnicodeText As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 60)
        Dim unicodeText As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 61)
        Dim asciiText As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 62)
        Dim utf8Text As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 63)
        Dim utf7Text As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 64)
        Dim utf32Text As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 65)
        Dim defaultText As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 66)
        Dim bestGuessText As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 67)
        Dim comparestring As String
        lastLineNumber = 22
        comparestring = cboEncoding.Text
        If comparestring = bigEndianUnicodeText Then
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "BigEndianUnicode")
        Else
            If comparestring = unicodeText Then
                SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "Unicode")
            Else
                If comparestring = asciiText Then
                    SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "ASCII")
                Else
                    If comparestring = utf8Text Then
                        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "UTF-8")
                    Else
                        If comparestring = utf7Text Then
                            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "UTF-7")
                        Else
                            If comparestring = utf32Text Then
                                SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "UTF-32")
                            Else
                                If comparestring = defaultText Then
                                    SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "Default")
                                Else
                                    If comparestring = bestGuessText Then
                                        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "BestGuess")
                                    Else
                                        ' Any text that matches none of them, including an empty
                                        ' combo, saves "UTF-8". For example, a stored name that
                                        ' LoadValues cannot find leaves SelectedIndex at -1, and
                                        ' the next Apply writes "UTF-8".
                                        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "UTF-8")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        lastLineNumber = 24
        engine = Nothing
        ' The dirty flag is cleared only here, after every write has succeeded; the error path
        ' leaves it set.
        m_isDirty = False
        Exit Sub

Error_Handler:
        CYSUtil.YSUtil_MsgBox("Error occurred. lastLineNumber = " & lastLineNumber & " Reason: " & Err.Description, MsgBoxResult.Ok, "VCardConverter.Apply")
        Exit Sub
    End Sub


    ''' <summary>
    ''' Fills the controls and the folder fields from the registry, then rebuilds the encoding list.
    ''' During Load, m_initializing keeps these assignments from marking the page dirty. When the
    ''' host calls this at another time, nothing in the shown code sets that flag.
    ''' </summary>
    Public Sub LoadValues() Implements IModulePropAPI.LoadValues

        'load from the registry, and setup the control with it's last settings (if any).
        Dim updateTheChecks As Boolean
        Dim updateTheExportChecks As Boolean

        Dim explorerButtonBounds As System.Drawing.Rectangle

        Dim lastLineNumber As Integer = 0

        On Error GoTo Error_Handler
        ' The vCard progress labels stay hidden until an import actually starts.
        lblProgress1A.Visible = False
        lblNumberOfContacts.Visible = False
        lblProgress1B.Visible = False
        lblProgress2A.Visible = False
        lblNumberOfContactsupdated.Visible = False
        lblProgress2B.Visible = False
        ' The explorer-button checkbox is given a fixed height of 25 by copying its Bounds,
        ' changing the copy and assigning it back. The copy step is needed because Rectangle is a
        ' value type.
        explorerButtonBounds = chkEnableExplorerButton.Bounds
        explorerButtonBounds.Height = 25
        chkEnableExplorerButton.Bounds = explorerButtonBounds

        lastLineNumber = 2

        ' Read without a default, GetSetting gives back an empty string for a missing key. Empty
        ' ids then make the later YSGetFolder lookups come back empty and the buttons skip their
        ' work.
        txtSaveFolder.Text = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "TempPath")
        m_folderName = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "FolderName")
        lastLineNumber = 4
        txtOutlookFolder.Text = m_folderName
        lastLineNumber = 6
        m_folderEntryId = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "FolderEntryId")
        lastLineNumber = 8
        m_folderStoreId = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "FolderStoreId")

        lastLineNumber = 10
        m_importFolderName = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportFolderName")
        lastLineNumber = 12
        txtOutlookImportFolder.Text = m_importFolderName
        lastLineNumber = 14
        m_importFolderEntryId = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportFolderEntryId")
        lastLineNumber = 16
        m_importFolderStoreId = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportFolderStoreId")

        ' EnableButton defaults to "1", which CInt turns into CheckState.Checked.
        chkEnableExplorerButton.CheckState = CInt(GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "EnableButton", "1"))
        lastLineNumber = 18
        chkEnableExplorerButton.Enabled = False

        lastLineNumber = 20
        ' OlderVersionWanted defaults to 0 (unchecked) and is converted straight from the stored
        ' string.
        chkOlderVersionWanted.CheckState = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OlderVersionWanted", 0)
        ' The stored "True"/"False" strings convert to Boolean. Export overwrite defaults to
        ' False, while vCard import overwrite defaults to True.
        updateTheChecks = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OverwriteWanted", False)
        If updateTheChecks Then
            lastLineNumber = 22
            chkOverwritesWanted.CheckState = CheckState.Checked
        Else
            lastLineNumber = 24
            chkOverwritesWanted.CheckState = CheckState.Unchecked
        End If

        updateTheChecks = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OverwriteWantedImport", True)
        If updateTheChecks Then
            lastLineNumber = 26
            chkOverwritesWantedImport.CheckState = CheckState.Checked
        Else
            lastLineNumber = 28
            chkOverwritesWantedImport.CheckState = CheckState.Unchecked
        End If

        ' The CSV progress labels are hidden in the same way as the vCard ones.
        lblCSVProgress1A.Visible = False
        lblCSVNumberOfContacts.Visible = False
        lblCSVProgress1B.Visible = False
        lblCSVProgress2A.Visible = False
        lblCSVNumberOfContactsupdated.Visible = False
        lblCSVProgress2B.Visible = False

        lastLineNumber = 30
        txtExportSaveFolder.Text = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "SaveCSVTempPath")
        m_outlookFolderToExportName = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OutlookFolderName")
        lastLineNumber = 32
        txtExportOutlookFolder.Text = m_outlookFolderToExportName
        lastLineNumber = 34
        m_outlookFolderToExportEntryId = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OutlookFolderEntryId")
        lastLineNumber = 36
        m_outlookFolderToExportStoreId = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "OutlookFolderStoreId")

        lastLineNumber = 38
        m_importCSVFolderName = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportCSVFolderName")
        lastLineNumber = 40
        txtCSVOutlookImportFolder.Text = m_importCSVFolderName
        lastLineNumber = 42
        m_importCSVFolderEntryId = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportCSVFolderEntryId")
        lastLineNumber = 44
        m_importCSVFolderStoreId = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ImportCSVFolderStoreId")

        ' The CSV defaults follow the vCard pattern: export overwrite off and import overwrite on.
        updateTheExportChecks = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "ExportOverwriteWanted", False)
        If updateTheExportChecks Then
            lastLineNumber = 46
            chkExportOverwritesWanted.CheckState = CheckState.Checked
        Else
            lastLineNumber = 48
            chkExportOverwritesWanted.CheckState = CheckState.Unchecked
        End If

        updateTheExportChecks = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "CSVOverwriteWantedImport", True)
        If updateTheExportChecks Then
            lastLineNumber = 50
            chkCSVOverwritesWantedImport.CheckState = CheckState.Checked
        Else
            lastLineNumber = 52
            chkCSVOverwritesWantedImport.CheckState = CheckState.Unchecked
        End If
        lastLineNumber = 54
        ' LoadEncoding must run before SelectedIndex is set, since the index refers to the list it
        ' builds.
        LoadEncoding()

        ' The stored value is the fixed name; the combo shows the language string of the same place
        ' (60 to 67), which Apply maps back. With no stored value, the combo shows UTF-8.
        cboEncoding.SelectedIndex = Array.IndexOf({"BigEndianUnicode", "Unicode", "ASCII", "UTF-8", "UTF-7", "UTF-32", "Default", "BestGuess"}, GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "Encoding", "UTF-8"))
        Return

Error_Handler:

        Dim msgText As String
        msgText = "Error occurred. lastLineNumber = " & lastLineNumber & " Reason: " & Err.Description
        CYSUtil.YSUtil_MsgBox(msgText, MsgBoxResult.Ok, "VCardConverter.LoadValues")
    End Sub

    ''' <summary>
    ''' Only "ResetHelpText" has an effect. It clears m_lastHotHelp, so the next hover sends its
    ''' help text again even over the same control. Every message gets back "ok".
    ''' </summary>
    Public Function SendPropMessage(ByRef theMessage As String, ByRef theData As String) As String
        If theMessage = "ResetHelpText" Then m_lastHotHelp = ""
        Return "ok"
    End Function
    ''' <summary>
    ''' Clearing first keeps repeated LoadValues calls from adding the list twice. The items are the
    ''' language strings 60 to 67 that Apply compares the combo's text with.
    ''' </summary>
    Private Sub LoadEncoding()
        cboEncoding.Items.Clear()
        cboEncoding.Items.Add(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 60))
        cboEncoding.Items.Add(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 61))
        cboEncoding.Items.Add(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 62))
        cboEncoding.Items.Add(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 63))
        cboEncoding.Items.Add(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 64))
        cboEncoding.Items.Add(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 65))
        cboEncoding.Items.Add(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 66))
        cboEncoding.Items.Add(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 67))
    End Sub

    ''' <summary>
    ''' Writes one entry through Clog under the "VCardConverter" source, with the given title and
    ''' message.
    ''' </summary>
    Private Sub WriteToLog(ByRef title As String, ByRef msg As String)
        Dim MyLog As New Clog
        MyLog.SaveMessage("VCardConverter", title, msg, False)
        MyLog = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds m_errorState and the enabled state of both export buttons from the text boxes
    ''' alone; whether the folders still exist is not checked here. The import buttons are not
    ''' touched.
    ''' </summary>
    Private Sub RefreshErrorState()

        'here we will update the state of the error status string.  The
        'error string will be a description of the error state of the
        'current control selections, and if set, means that the control
        'has detected something which would prevent the export from
        'completing properly.

        'first check, is there a folder configured here?
        If txtOutlookFolder.Text = "" Then
            ' An empty source folder name is checked before the destination, so with both empty
            ' the text asks for the folder.
            cmdExport.Enabled = False
            m_errorState = "You must choose an outlook folder, containing contacts you wish to export."
            'now check to see if there is a valid location for the results, based on the
            'output type selected
        Else
            If txtSaveFolder.Text = "" Then
                cmdExport.Enabled = False
                m_errorState = "You must choose a destination folder location."
            Else
                cmdExport.Enabled = True
                m_errorState = ""
            End If
        End If

        ' This block runs second. A missing CSV export setting replaces the vCard block's error
        ' text; complete CSV settings keep it, so the host still hears of a missing vCard setting.
        If txtExportOutlookFolder.Text = "" Then
            cmdCSVExportNow.Enabled = False
            m_errorState = "You must choose an outlook folder, containing contacts you wish to export."
            'now check to see if there is a valid location for the results, based on the
            'output type selected
        Else
            If txtExportSaveFolder.Text = "" Then
                cmdCSVExportNow.Enabled = False
                m_errorState = "You must choose a destination folder location."
            Else
                cmdCSVExportNow.Enabled = True
            End If
        End If

        ' Passing "" sends the host the new error text with empty help and clears m_lastHotHelp.
        HandleMouseMove("")

    End Sub

    ''' <summary>
    ''' Sends the host the help text for the control under the mouse, together with the current
    ''' error text.
    ''' </summary>
    Private Sub HandleMouseMove(ByRef theControlName As String)
        'hotkey support: for property UIs that take hotkeys, replace the last parameter
        'of the host.sethothelp() call with the appropriate string, instead of passing "".

        Dim theText As String = ""

        If m_host IsNot Nothing Then
            ' An empty name is the refresh request from RefreshErrorState; it always reaches the
            ' host when one is set.
            If theControlName = "" Then
                m_lastHotHelp = ""
                m_host.SetHotHelp(theText, m_errorState)
            Else
                ' Repeated moves over the same control send nothing more. For example, moving over
                ' cmdExport, then txtSaveFolder, then cmdExport again makes three SetHotHelp calls
                ' however many move events arrive.
                If m_lastHotHelp <> theControlName Then
                    m_lastHotHelp = theControlName
                    ' The lookup is by control Name. LoadHelpText adds entries only for the vCard
                    ' controls, so for CSV controls the result is whatever
                    ' YSUtil_GetHelpForControl gives for a missing key.
                    theText = CYSUtil.YSUtil_GetHelpForControl(m_helpTexts, theControlName)
                    m_host.SetHotHelp(theText, m_errorState)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every caption comes from a numbered entry in m_langStrings, so the page follows the loaded
    ''' language.
    ''' </summary>
    Private Sub SetControlsWithLocalStrings()
        'use values from the LangStrings to set the text of controls that have a caption,
        'or have labels that display text.
        Me.frmFolderToExport.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 1)
        Me.label2.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 3)
        Me.cmdOutlookFolder.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 6)
        Me.cmdSaveFolder.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 10)
        Me.label1.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 13)
        Me.chkEnableExplorerButton.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 23)
        Me.cmdExport.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 26)
        Me.frmPerformAnExport.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 14)

        Me.chkOlderVersionWanted.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 41)

        Me.Frame1.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 42)
        Me.label3.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 43)
        ' Several buttons share one string: the vCard export and import pickers both use 6, and
        ' the two CSV folder pickers both use 83.
        Me.cmdOutlookImportFolder.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 6)
        Me.chkOverwritesWantedImport.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 44)
        Me.cmdImportNow.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 45)
        Me.lblProgress1A.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 46)
        Me.lblProgress1B.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 47)
        Me.lblProgress2A.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 48)
        Me.lblProgress2B.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 49)
        Me.chkOverwritesWanted.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 50)

        Me.frmImportCSVFile.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 70)
        Me.C1SuperLabel7.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 71)

        Me.cmdCSVImportNow.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 72)
        Me.lblCSVProgress1A.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 73)
        Me.lblCSVProgress1B.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 74)
        Me.lblCSVProgress2A.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 75)
        Me.lblCSVProgress2B.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 76)
        Me.C1SuperLabel8.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 77)
        Me.frmExportCSVFile.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 78)
        Me.cmdCSVExportNow.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 79)
        Me.chkExportOverwritesWanted.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 80)
        Me.chkCSVOverwritesWantedImport.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 81)
        Me.C1SuperLabel9.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 82)
        Me.cmdCSVOutlookImportFolder.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 83)
        Me.cmdExportOutlookFolder.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 83)
        Me.cmdExportSaveFolder.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 84)
    End Sub


    ''' <summary>
    ''' A new dictionary is built on every call, so a second load cannot fail on Dictionary.Add with
    ''' a duplicate key. The keys are the same control Names that the mouse-move handlers pass.
    ''' </summary>
    Private Sub LoadHelpText()
        ' load the help text collection object with hot-help items throughout the control
        m_helpTexts = New Dictionary(Of String, String)
        m_helpTexts.Add(label2.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 2))

        m_helpTexts.Add(txtOutlookFolder.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 4))
        m_helpTexts.Add(cmdOutlookFolder.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 5))
        m_helpTexts.Add(cmdSaveFolder.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 9))
        m_helpTexts.Add(txtSaveFolder.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 11))
        m_helpTexts.Add(label1.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 12))
        m_helpTexts.Add(chkOlderVersionWanted.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 40))
        m_helpTexts.Add(chkEnableExplorerButton.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 22))
        m_helpTexts.Add(cmdExport.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 25))
        m_helpTexts.Add(cmdImportNow.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 34))
        m_helpTexts.Add(chkOverwritesWanted.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 36))
        m_helpTexts.Add(chkOverwritesWantedImport.Name, CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 38))
    End Sub
    ''' <summary>
    ''' The mouse-move handlers below all pass their own control's Name to HandleMouseMove.
    ''' </summary>
    Private Sub cmdImportNow_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdImportNow.MouseMove
        HandleMouseMove(cmdImportNow.Name)
    End Sub

    Private Sub cmdExport_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdExport.MouseMove
        HandleMouseMove(cmdExport.Name)
    End Sub

    Private Sub txtOutlookFolder_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtOutlookFolder.MouseMove
        HandleMouseMove(txtOutlookFolder.Name)
    End Sub

    Private Sub cmdOutlookFolder_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdOutlookFolder.MouseMove
        HandleMouseMove(cmdOutlookFolder.Name)
    End Sub

    Private Sub cmdSaveFolder_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdSaveFolder.MouseMove
        HandleMouseMove(cmdSaveFolder.Name)
    End Sub

    Private Sub txtSaveFolder_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtSaveFolder.MouseMove
        HandleMouseMove(txtSaveFolder.Name)
    End Sub

    Private Sub Label2_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles label2.MouseMove
        HandleMouseMove(label2.Name)
    End Sub

    Private Sub Label1_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles label1.MouseMove
        HandleMouseMove(label1.Name)
    End Sub

    Private Sub frmFolderToExport_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        HandleMouseMove(Frame1.Name)
    End Sub

    Private Sub frmPerformAnExport_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        HandleMouseMove(frmPerformAnExport.Name)
    End Sub

    Private Sub chkOlderVersionWanted_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkOlderVersionWanted.MouseMove
        HandleMouseMove(chkOlderVersionWanted.Name)
    End Sub

    Private Sub chkOverwritesWanted_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkOverwritesWanted.MouseMove
        HandleMouseMove(chkOverwritesWanted.Name)
    End Sub
    Private Sub chkOverwritesWantedImport_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkOverwritesWantedImport.MouseMove
        HandleMouseMove(chkOverwritesWantedImport.Name)
    End Sub

    Private Sub cmdCSVImportNow_MouseMove(sender As Object, e As MouseEventArgs) Handles cmdCSVImportNow.MouseMove
        HandleMouseMove(cmdCSVImportNow.Name)
    End Sub

    Private Sub cmdCSVOutlookImportFolder_MouseMove(sender As Object, e As MouseEventArgs) Handles cmdCSVOutlookImportFolder.MouseMove
        HandleMouseMove(cmdCSVOutlookImportFolder.Name)
    End Sub

    Private Sub cmdCSVExportNow_MouseMove(sender As Object, e As MouseEventArgs) Handles cmdCSVExportNow.MouseMove
        HandleMouseMove(cmdCSVExportNow.Name)
    End Sub

    Private Sub cmdExportOutlookFolder_MouseMove(sender As Object, e As MouseEventArgs) Handles cmdExportOutlookFolder.MouseMove
        HandleMouseMove(cmdExportOutlookFolder.Name)
    End Sub

    Private Sub cmdExportSaveFolder_MouseMove(sender As Object, e As MouseEventArgs) Handles cmdExportSaveFolder.MouseMove
        HandleMouseMove(cmdExportSaveFolder.Name)
    End Sub

    Private Sub txtCSVOutlookImportFolder_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtCSVOutlookImportFolder.MouseMove
        HandleMouseMove(txtCSVOutlookImportFolder.Name)
    End Sub

    Private Sub txtExportOutlookFolder_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtExportOutlookFolder.MouseMove
        HandleMouseMove(txtExportOutlookFolder.Name)
    End Sub

    Private Sub txtExportSaveFolder_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtExportSaveFolder.MouseMove
        HandleMouseMove(txtExportSaveFolder.Name)
    End Sub

    ''' <summary>
    ''' Exports the CSV source folder to the directory in txtExportSaveFolder. It follows
    ''' cmdExport_Click, except that it uses ExportToCSV and sets no Outlook version on the
    ''' exporter.
    ''' </summary>
    Private Sub cmdCSVExportNow_Click(sender As Object, e As EventArgs) Handles cmdCSVExportNow.Click
        If m_isDirty Then
            MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 28), vbOKOnly, "VCard Converter")
            Exit Sub
        End If

        Dim engine As IEngineAPI
        Dim theFolder As Microsoft.Office.Interop.Outlook.MAPIFolder = Nothing
        engine = m_host.engine
        theFolder = engine.YSGetFolder(m_outlookFolderToExportEntryId, m_outlookFolderToExportStoreId)
        engine = Nothing

        If Not theFolder Is Nothing Then
            Dim vCard As New VCardConverter.VCardConverterShared.CVCard

            vCard.LangStrings = m_langStrings
            ' The text is again passed as a copy and as typed; the trailing backslash that Apply
            ' adds goes only into SaveCSVTempPath.
            vCard.ExportToCSV(theFolder, (txtExportSaveFolder.Text))

            GC.Collect()
        End If
    End Sub

    ''' <summary>
    ''' Chooses the CSV import folder with the same confirm-on-non-contact rule.
    ''' txtCSVOutlookImportFolder has no TextChanged handler shown, so the explicit SetDirty is what
    ''' marks the page dirty.
    ''' </summary>
    Private Sub cmdCSVOutlookImportFolder_Click(sender As Object, e As EventArgs) Handles cmdCSVOutlookImportFolder.Click
        Dim objApp As Microsoft.Office.Interop.Outlook.Application
        Dim objNS As [NameSpace]
        Dim objFolder As MAPIFolder
        Dim result As MsgBoxResult

        objApp = m_host.OutlookApplication()
        objNS = objApp.GetNamespace("MAPI")
        objFolder = objNS.PickFolder

        If objFolder IsNot Nothing Then
            If objFolder.DefaultItemType <> Microsoft.Office.Interop.Outlook.OlItemType.olContactItem Then
                result = MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 31), vbYesNo Or vbMsgBoxSetForeground, "VCard Converter")
                If result = vbYes Then
                    txtCSVOutlookImportFolder.Text = objFolder.Name
                    m_importCSVFolderName = objFolder.Name
                    m_importCSVFolderEntryId = objFolder.EntryID
                    m_importCSVFolderStoreId = objFolder.StoreID
                    SetDirty()
                End If
            Else
                txtCSVOutlookImportFolder.Text = objFolder.Name
                m_importCSVFolderName = objFolder.Name
                m_importCSVFolderEntryId = objFolder.EntryID
                m_importCSVFolderStoreId = objFolder.StoreID
                SetDirty()
            End If
        End If
        cmdCSVOutlookImportFolder.Focus()

        objFolder = Nothing
        objNS = Nothing
        objApp = Nothing
    End Sub

    ''' <summary>
    ''' Chooses the CSV export source folder. Setting txtExportOutlookFolder also raises its
    ''' TextChanged handler, which calls SetDirty as well.
    ''' </summary>
    Private Sub cmdExportOutlookFolder_Click(sender As Object, e As EventArgs) Handles cmdExportOutlookFolder.Click
        Dim objApp As Microsoft.Office.Interop.Outlook.Application
        Dim objNS As [NameSpace]
        Dim objFolder As MAPIFolder
        Dim result As MsgBoxResult

        objApp = m_host.OutlookApplication()
        objNS = objApp.GetNamespace("MAPI")
        objFolder = objNS.PickFolder

        If objFolder IsNot Nothing Then
            If objFolder.DefaultItemType <> Microsoft.Office.Interop.Outlook.OlItemType.olContactItem Then
                result = MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 31), vbYesNo Or vbMsgBoxSetForeground, "VCard Converter")
                If result = vbYes Then
                    txtExportOutlookFolder.Text = objFolder.Name
                    m_outlookFolderToExportName = objFolder.Name
                    m_outlookFolderToExportEntryId = objFolder.EntryID
                    m_outlookFolderToExportStoreId = objFolder.StoreID
                    SetDirty()
                End If
            Else
                txtExportOutlookFolder.Text = objFolder.Name
                m_outlookFolderToExportName = objFolder.Name
                m_outlookFolderToExportEntryId = objFolder.EntryID
                m_outlookFolderToExportStoreId = objFolder.StoreID
                SetDirty()
            End If
        End If
        cmdExportOutlookFolder.Focus()

        objFolder = Nothing
        objNS = Nothing
        objApp = Nothing
    End Sub

    ''' <summary>
    ''' Chooses the CSV export destination with the same chooser and title string 27 as the vCard
    ''' export.
    ''' </summary>
    Private Sub cmdExportSaveFolder_Click(sender As Object, e As EventArgs) Handles cmdExportSaveFolder.Click
        Dim chosenFolderPath As String
        Dim parenthandle As Integer = 0
        Dim title As String = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 27)
        Dim nocreate As Boolean = True
        chosenFolderPath = CYSUtil.YSUtil_ChooseFolder_Display(parenthandle, title, nocreate, "")

        If chosenFolderPath <> "" Then
            txtExportSaveFolder.Text = chosenFolderPath
        End If
        ' As in cmdSaveFolder_Click, the page is marked dirty even when the chooser was cancelled.
        SetDirty()
    End Sub
End Class
