<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the page as PropHost joins it, and works it as a user does: clicks with the control's
''' tab selected, the pointer moved over a control, and modal dialogs answered from a timer.
''' </summary>
Friend Module PageDriver

    Public ReadOnly Strings As Dictionary(Of String, String) = LoadStrings()

    Private Function LoadStrings() As Dictionary(Of String, String)
        Dim texts As Dictionary(Of String, String) = Nothing
        CYSUtil.YSUtil_LoadLanguageStrings(texts, "VCardConverter")
        Return texts
    End Function

    ''' <summary>
    ''' Clears the page's settings, then saves the given key and value pairs.
    ''' </summary>
    Sub SaveSettings(ParamArray pairs As String())
        Try
            DeleteSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter")
        Catch ex As ArgumentException
        End Try
        For index = 0 To pairs.Length - 1 Step 2
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", pairs(index), pairs(index + 1))
        Next
    End Sub

    Function Setting(key As String) As String
        Return GetSetting(CYSUtil.YSUtil_GetAppTitle(), "VCardConverter", key, "")
    End Function

    ''' <summary>
    ''' PropHost's window with the page shown, on these settings alone.
    ''' </summary>
    Function OpenPage(ParamArray settings As String()) As HostForm
        SaveSettings(settings)
        Dim form As New HostForm()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function Find(Of T As Control)(form As HostForm, name As String) As T
        Return CType(form.Page.Controls.Find(name, True)(0), T)
    End Function

    Function ContactsFolder(form As HostForm) As Outlook.MAPIFolder
        Return form.Host.OutlookApplication().GetNamespace("MAPI").Folders.First(Function(f) f.Name = "Contacts")
    End Function

    Function AddContact(folder As Outlook.MAPIFolder, first As String, last As String) As Outlook.ContactItem
        Dim contact As Outlook.ContactItem = folder.Items.Add(Outlook.OlItemType.olContactItem)
        contact.FirstName = first
        contact.LastName = last
        contact.Save()
        Return contact
    End Function

    ''' <summary>
    ''' The names of the directory's files, in order.
    ''' </summary>
    Function FileNames(folderPath As String) As IEnumerable(Of String)
        Return Directory.GetFiles(folderPath).Select(AddressOf Path.GetFileName).OrderBy(Function(f) f)
    End Function

    Function NewDirectory() As String
        Dim result = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(result)
        Return result
    End Function

    ''' <summary>
    ''' Clicks the button or check box with its tab selected; see Answering.
    ''' </summary>
    Function Click(form As HostForm, name As String, ParamArray answers As Action(Of Form)()) As List(Of String)
        Dim target = Find(Of Control)(form, name)
        Dim tabPage = target.Parent
        While Not TypeOf tabPage Is TabPage
            tabPage = tabPage.Parent
        End While
        CType(tabPage.Parent, TabControl).SelectedTab = CType(tabPage, TabPage)
        Application.DoEvents()
        Return Answering(Sub()
                             If TypeOf target Is Button Then CType(target, Button).PerformClick() Else Raise(target, "OnClick", EventArgs.Empty)
                         End Sub, answers)
    End Function

    ''' <summary>
    ''' Runs the action; each modal dialog it opens is answered by the next of the answers, in
    ''' order, and one beyond them is cancelled. The titles of the dialogs, in order.
    ''' </summary>
    Function Answering(action As Action, ParamArray answers As Action(Of Form)()) As List(Of String)
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim titles As New List(Of String)
        Dim seen As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(
                                       Function(f) f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f))
                                   If dialog Is Nothing Then Return
                                   seen.Add(dialog)
                                   titles.Add(dialog.Text)
                                   If pending.Count > 0 Then pending.Dequeue()(dialog) Else dialog.DialogResult = DialogResult.Cancel
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Application.DoEvents()
        Assert.Equal(answers.Length, titles.Count)
        Return titles
    End Function

    ''' <summary>
    ''' An answer that clicks the dialog's button of that caption.
    ''' </summary>
    Function Press(caption As String) As Action(Of Form)
        Return Sub(dialog) AllControls(dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = caption).PerformClick()
    End Function

    Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' An answer to Outlook's folder picker: the folder of that name, then OK.
    ''' </summary>
    Function PickFolder(folderName As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim list = AllControls(dialog).OfType(Of ListBox)().First()
                   list.SelectedItem = list.Items.Cast(Of Outlook.MAPIFolder)().First(Function(f) f.Name = folderName)
                   Press("OK")(dialog)
               End Sub
    End Function

    ''' <summary>
    ''' An answer to the folder dialog: the path typed, then OK.
    ''' </summary>
    Function TypePath(folderPath As String) As Action(Of Form)
        Return Sub(dialog)
                   AllControls(dialog).OfType(Of TextBox)().First().Text = folderPath
                   Press("OK")(dialog)
               End Sub
    End Function

    ''' <summary>
    ''' An answer to the file dialog: the files named in quotes, then Open.
    ''' </summary>
    Function OpenFiles(ParamArray files As String()) As Action(Of Form)
        Return Sub(dialog)
                   AllControls(dialog).OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = String.Join(" ", files.Select(Function(f) """" & f & """"))
                   Press("Open")(dialog)
               End Sub
    End Function

    Sub MoveOver(form As HostForm, name As String)
        Raise(Find(Of Control)(form, name), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0))
    End Sub

    ''' <summary>
    ''' Raises the control's event as Windows Forms does for a user's mouse.
    ''' </summary>
    Private Sub Raise(target As Control, method As String, args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args})
    End Sub

End Module

''' <summary>
''' A converter, a new Contacts folder and the two counter labels, for the tests of CVCard's own
''' rules; the settings are cleared first.
''' </summary>
Public MustInherit Class ConverterTests

    Protected ReadOnly Converter As New VCardConverter.VCardConverterShared.CVCard With {.OutlookVersion = "16.0.0.0"}
    Protected ReadOnly Folder As Outlook.MAPIFolder = NewFolder()
    Protected ReadOnly Imported As New Label With {.Text = "0"}
    Protected ReadOnly Updated As New Label With {.Text = "0"}

    Protected Sub New()
        SaveSettings()
    End Sub

    Protected Shared Function NewFolder() As Outlook.MAPIFolder
        Return New Outlook.Application().GetNamespace("MAPI").Folders(0)
    End Function

    Protected Shared Function WriteFile(name As String, text As String) As String
        Dim fileName = Path.Combine(NewDirectory(), name)
        File.WriteAllText(fileName, text)
        Return fileName
    End Function

    ''' <summary>
    ''' A contact with every text property set to its name and characters that need escaping or
    ''' quoting, and a birthday.
    ''' </summary>
    Protected Function FullContact() As Outlook.ContactItem
        Dim contact As Outlook.ContactItem = Folder.Items.Add()
        For Each field In GetType(Outlook.ContactItem).GetProperties().Where(Function(p) p.PropertyType Is GetType(String) AndAlso p.Name <> "FullName")
            field.SetValue(contact, field.Name & " a,b;c ""q"" é\" & vbCrLf & "end")
        Next
        contact.Birthday = #5/17/1980#
        contact.Save()
        Return contact
    End Function

    Protected Shared Sub AssertSameContact(expected As Outlook.ContactItem, actual As Outlook.ContactItem)
        For Each field In GetType(Outlook.ContactItem).GetProperties()
            Assert.Equal(field.GetValue(expected), field.GetValue(actual))
        Next
    End Sub

End Class
