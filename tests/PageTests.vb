''' <summary>
''' Opening the page, choosing folders, changing options, Apply, the refusal while dirty, hot help,
''' Enabled and LoadValues, as PropHost runs the page, and the rules they rest on.
''' </summary>
Public Class PageTests
    Implements IDisposable

    Private Const NoFolderError As String = "You must choose an outlook folder, containing contacts you wish to export."
    Private Const NoDestinationError As String = "You must choose a destination folder location."
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own page on cleared
    ''' settings, and Dispose closes it.
    ''' </summary>
    Private m_form As HostForm = OpenPage()

    Public Sub Dispose() Implements IDisposable.Dispose
        m_form.Close()
    End Sub

    Private Function TextOf(name As String) As String
        Return Find(Of Control)(m_form, name).Text
    End Function

    <Fact>
    Sub Open_ShowsCaptionsSavedSettingsAndErrorText()
        m_form.Close()
        ' The page is reopened on these saved settings. Each one should appear in its control
        ' exactly as stored, including the trailing backslash.
        m_form = OpenPage("TempPath", "/tmp/cards\", "FolderName", "Contacts", "Encoding", "Unicode", "OverwriteWanted", "True")
        Assert.Equal(Strings("26"), TextOf("cmdExport"))
        Assert.Equal(Strings("41"), TextOf("chkOlderVersionWanted"))
        Assert.Equal("/tmp/cards\", TextOf("txtSaveFolder"))
        Assert.Equal("Contacts", TextOf("txtOutlookFolder"))
        Assert.Equal("Unicode", TextOf("cboEncoding"))
        Assert.True(Find(Of CheckBox)(m_form, "chkOverwritesWanted").Checked)
        ' With an Outlook folder and a save path loaded, the vCard export is ready, while the CSV
        ' export stays disabled with its fields empty.
        Assert.True(Find(Of Control)(m_form, "cmdExport").Enabled)
        Assert.False(Find(Of Control)(m_form, "cmdCSVExportNow").Enabled)
        Assert.False(Find(Of Control)(m_form, "lblCSVNumberOfContacts").Visible)
        Click(m_form, "chkOlderVersionWanted")
        Assert.False(Find(Of Control)(m_form, "lblNumberOfContacts").Visible)
        ' The error text names a missing Outlook folder here, although the vCard fields are
        ' filled.
        Assert.Equal(NoFolderError, m_form.Host.ErrorText)
    End Sub

    <Theory>
    <InlineData("cmdOutlookFolder", "txtOutlookFolder", "FolderEntryId")>
    <InlineData("cmdOutlookImportFolder", "txtOutlookImportFolder", "ImportFolderEntryId")>
    <InlineData("cmdCSVOutlookImportFolder", "txtCSVOutlookImportFolder", "ImportCSVFolderEntryId")>
    <InlineData("cmdExportOutlookFolder", "txtExportOutlookFolder", "OutlookFolderEntryId")>
    Sub ChooseOutlookFolder_TakesContactsFolder(button As String, box As String, entryIdKey As String)
        ' The picker's choice shows its name in the box and makes the page dirty. Only Apply
        ' writes the folder's EntryID, under the key for that button.
        Click(m_form, button, PickFolder("Contacts"))
        Assert.Equal("Contacts", TextOf(box))
        Assert.True(m_form.ApplyButton.Enabled)
        m_form.ApplyButton.PerformClick()
        Assert.Equal(ContactsFolder(m_form).EntryID, Setting(entryIdKey))
    End Sub

    <Theory>
    <InlineData("cmdOutlookFolder", "txtOutlookFolder")>
    <InlineData("cmdOutlookImportFolder", "txtOutlookImportFolder")>
    <InlineData("cmdCSVOutlookImportFolder", "txtCSVOutlookImportFolder")>
    <InlineData("cmdExportOutlookFolder", "txtExportOutlookFolder")>
    Sub ChooseOutlookFolder_CancelKeepsAndNonContactsFolderAsksFirst(button As String, box As String)
        ' Cancelling the picker leaves the box as it was.
        Click(m_form, button, Press("Cancel"))
        ' Inbox holds mail, not contacts, so the page asks first; No keeps the box empty and the
        ' page clean.
        Click(m_form, button, PickFolder("Inbox"), Press("No"))
        Assert.Equal("", TextOf(box))
        Assert.False(m_form.ApplyButton.Enabled)
        Dim titles = Click(m_form, button, PickFolder("Inbox"), Press("Yes"))
        ' The confirmation is the second dialog: titles(0) is the picker, titles(1) the question.
        Assert.Equal("VCard Converter", titles(1))
        Assert.Equal("Inbox", TextOf(box))
        Assert.True(m_form.ApplyButton.Enabled)
    End Sub

    <Theory>
    <InlineData("cmdSaveFolder", "txtSaveFolder")>
    <InlineData("cmdExportSaveFolder", "txtExportSaveFolder")>
    Sub ChooseWindowsFolder_PutsPathInBox(button As String, box As String)
        Dim chosen = NewDirectory()
        ' The folder dialog's title comes from string 27, and the typed path lands in the box.
        Dim titles = Click(m_form, button, TypePath(chosen))
        Assert.Equal(Strings("27"), titles(0))
        Assert.Equal(chosen, TextOf(box))
        Assert.True(m_form.ApplyButton.Enabled)
    End Sub

    <Fact>
    Sub ChangeOption_TurnsDirtyAndTellsHost()
        ' Changing an option sets Dirty and tells the host through OnStatusChange, which enables
        ' Apply.
        Click(m_form, "chkOlderVersionWanted")
        Assert.True(CType(m_form.Page, ElnetoInterfaceEngine.IModulePropAPI).Dirty)
        Assert.True(m_form.ApplyButton.Enabled)
    End Sub

    <Theory>
    <InlineData("", "", "", "", False, False, NoFolderError)>
    <InlineData("Contacts", "", "", "", False, False, NoFolderError)>
    <InlineData("Contacts", "/tmp", "", "", True, False, NoFolderError)>
    <InlineData("", "", "Contacts", "", False, False, NoDestinationError)>
    <InlineData("", "", "Contacts", "/tmp", False, True, NoFolderError)>
    Sub FolderFields_SetExportButtonsAndErrorText(folder As String, saveFolder As String, csvFolder As String, csvSaveFolder As String,
                                                  exportEnabled As Boolean, csvExportEnabled As Boolean, errorText As String)
        ' The texts are set directly, without Apply; the export buttons and the error text follow
        ' each change.
        Find(Of Control)(m_form, "txtOutlookFolder").Text = folder
        Find(Of Control)(m_form, "txtSaveFolder").Text = saveFolder
        Find(Of Control)(m_form, "txtExportOutlookFolder").Text = csvFolder
        Find(Of Control)(m_form, "txtExportSaveFolder").Text = csvSaveFolder
        Assert.Equal(exportEnabled, Find(Of Control)(m_form, "cmdExport").Enabled)
        Assert.Equal(csvExportEnabled, Find(Of Control)(m_form, "cmdCSVExportNow").Enabled)
        Assert.Equal(errorText, m_form.Host.ErrorText)
    End Sub

    <Fact>
    Sub Apply_SavesEverySettingAndCleansPage()
        Click(m_form, "cmdOutlookFolder", PickFolder("Contacts"))
        ' Apply adds a backslash to this path, as TempPath shows, but SaveCSVTempPath is stored as
        ' typed.
        Find(Of Control)(m_form, "txtSaveFolder").Text = "/tmp/cards"
        Find(Of Control)(m_form, "txtExportSaveFolder").Text = "/tmp/csv/"
        Click(m_form, "chkOverwritesWanted")
        ' Clicking this box saves "False" on Apply, so it must start checked.
        Click(m_form, "chkCSVOverwritesWantedImport")
        Find(Of Control)(m_form, "cboEncoding").Text = "UTF-32"
        m_form.ApplyButton.PerformClick()
        Assert.Equal("/tmp/cards\", Setting("TempPath"))
        Assert.Equal("/tmp/csv/", Setting("SaveCSVTempPath"))
        Assert.Equal("Contacts", Setting("FolderName"))
        Assert.Equal("True", Setting("OverwriteWanted"))
        Assert.Equal("False", Setting("CSVOverwriteWantedImport"))
        Assert.Equal("UTF-32", Setting("Encoding"))
        Assert.Equal("1", Setting("EnableButton"))
        Assert.False(m_form.ApplyButton.Enabled)
        ' Apply leaves the page clean, and this Apply sends no message to the module.
        Assert.Equal("", m_form.Host.ModuleMessage)
    End Sub

    <Fact>
    Sub Apply_SendsRefreshButtonOnlyWhenButtonStateChanged()
        Click(m_form, "chkOlderVersionWanted")
        m_form.ApplyButton.PerformClick()
        Assert.Equal("", m_form.Host.ModuleMessage)
        ' Storing "0" behind the page's back makes the next Apply see a changed button state. Only
        ' then is RefreshButton sent, through YSSendMessageToModule to the host.
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", "EnableButton", "0")
        Click(m_form, "chkOlderVersionWanted")
        m_form.ApplyButton.PerformClick()
        Assert.Equal("VCardConverter: RefreshButton", m_form.Host.ModuleMessage)
    End Sub

    <Fact>
    Sub Apply_KeepsBestGuessPickedFromListAcrossReload()
        ' Index 7 is the entry shown with string 67. It is saved as "BestGuess" rather than its
        ' shown text, and a reload maps it back.
        Find(Of ComboBox)(m_form, "cboEncoding").SelectedIndex = 7
        Click(m_form, "chkOlderVersionWanted")
        m_form.ApplyButton.PerformClick()
        Assert.Equal("BestGuess", Setting("Encoding"))
        m_form.Close()
        ' The settings are not cleared here, so the new page loads what Apply saved.
        m_form = New HostForm()
        m_form.Show()
        Assert.Equal(Strings("67"), TextOf("cboEncoding"))
        Click(m_form, "chkOlderVersionWanted")
        m_form.ApplyButton.PerformClick()
        Assert.Equal("BestGuess", Setting("Encoding"))
    End Sub

    <Theory>
    <InlineData("cmdImportNow")>
    <InlineData("cmdExport")>
    <InlineData("cmdCSVImportNow")>
    <InlineData("cmdCSVExportNow")>
    Sub ImportOrExport_RefusedWhileDirty(button As String)
        Dim target = NewDirectory()
        Click(m_form, "cmdOutlookFolder", PickFolder("Contacts"))
        Click(m_form, "cmdExportOutlookFolder", PickFolder("Contacts"))
        Find(Of Control)(m_form, "txtSaveFolder").Text = target
        Find(Of Control)(m_form, "txtExportSaveFolder").Text = target
        AddContact(ContactsFolder(m_form), "Ann", "Lee")
        ' The fields were changed without Apply, so each button shows one "VCard Converter" box
        ' and does nothing more. There is no file dialog, since Click expects exactly one dialog,
        ' and no file is written.
        Dim titles = Click(m_form, button, Press("OK"))
        Assert.Equal("VCard Converter", titles(0))
        Assert.Empty(Directory.GetFiles(target))
    End Sub

    <Fact>
    Sub HotHelp_SentOncePerControlUntilReset()
        MoveOver(m_form, "cmdExport")
        Assert.Equal(Strings("25"), m_form.Host.HelpText)
        ' The overwritten text survives the second move, which shows the page sends hot help only
        ' once per control.
        m_form.Host.HelpText = "shown"
        MoveOver(m_form, "cmdExport")
        Assert.Equal("shown", m_form.Host.HelpText)
        ' ResetHelpText answers "ok" and lets the same control send its help again.
        Assert.Equal("ok", CObj(m_form.Page).SendPropMessage("ResetHelpText", ""))
        MoveOver(m_form, "cmdExport")
        Assert.Equal(Strings("25"), m_form.Host.HelpText)
        MoveOver(m_form, "cmdCSVImportNow")
        ' Moving over cmdCSVImportNow sets the help text to "".
        Assert.Equal("", m_form.Host.HelpText)
    End Sub

    <Fact>
    Sub Enabled_AllControlsFollowButExplorerButtonStaysDisabled()
        Dim page = CType(m_form.Page, ElnetoInterfaceEngine.IModulePropAPI)
        ' Enabled is write-only on the interface; setting it reaches every control on the page.
        page.Enabled = False
        Assert.False(Find(Of Control)(m_form, "cmdImportNow").Enabled)
        page.Enabled = True
        Assert.True(Find(Of Control)(m_form, "cmdImportNow").Enabled)
        ' chkEnableExplorerButton stays disabled even after Enabled is set to True.
        Assert.False(Find(Of Control)(m_form, "chkEnableExplorerButton").Enabled)
    End Sub

    <Fact>
    Sub LoadValues_ShowsSavedSettings()
        ' SaveSettings clears the settings first, so only these keys exist when LoadValues reads
        ' them again. An OlderVersionWanted of "1" checks its box and a CSVOverwriteWantedImport
        ' of "False" unchecks its box.
        SaveSettings("SaveCSVTempPath", "/tmp/csv\", "OutlookFolderName", "Contacts", "OlderVersionWanted", "1", "CSVOverwriteWantedImport", "False")
        CType(m_form.Page, ElnetoInterfaceEngine.IModulePropAPI).LoadValues()
        Assert.Equal("/tmp/csv\", TextOf("txtExportSaveFolder"))
        Assert.Equal("Contacts", TextOf("txtExportOutlookFolder"))
        Assert.True(Find(Of CheckBox)(m_form, "chkOlderVersionWanted").Checked)
        Assert.False(Find(Of CheckBox)(m_form, "chkCSVOverwritesWantedImport").Checked)
    End Sub

End Class
