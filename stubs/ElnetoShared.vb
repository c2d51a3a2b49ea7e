' Stand-in for the add-in framework's shared library (no registry serves it): the helpers a
' module's property page calls for its language strings, help texts, settings title, messages,
' folder dialog and log. Theming is left to the designer's look.

Namespace ElnetoShared

    Public Class CYSUtil

        ''' <summary>
        ''' The text under an integer id or a control's name; "" where there is none.
        ''' </summary>
        Public Shared Function YSUtil_GetHelpForControl(texts As Dictionary(Of String, String), key As Object) As String
            Dim text As String = Nothing
            If texts IsNot Nothing AndAlso texts.TryGetValue(CStr(key), text) Then Return text
            Return ""
        End Function

        ''' <summary>
        ''' Fills texts from the module's language file, "&lt;moduleName&gt;.txt" beside the program,
        ''' one "id=text" line each.
        ''' </summary>
        Public Shared Sub YSUtil_LoadLanguageStrings(ByRef texts As Dictionary(Of String, String), moduleName As String)
            texts = New Dictionary(Of String, String)
            For Each line In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, moduleName & ".txt"))
                Dim separator As Integer = line.IndexOf("="c)
                If separator > 0 Then texts(line.Substring(0, separator).Trim()) = line.Substring(separator + 1)
            Next
        End Sub

        ''' <summary>
        ''' The application title that settings are saved under.
        ''' </summary>
        Public Shared Function YSUtil_GetAppTitle() As String
            Return "OutlookAddin"
        End Function

        Public Shared Function YSUtil_MsgBox(message As String, buttons As Integer, title As String) As MsgBoxResult
            Return MsgBox(message, CType(buttons, MsgBoxStyle), title)
        End Function

        ''' <summary>
        ''' A folder dialog with that title; the chosen path, or "" on Cancel.
        ''' </summary>
        Public Shared Function YSUtil_ChooseFolder_Display(parentHandle As Integer, title As String, noCreate As Boolean, startPath As String) As String
            Using dialog As New Form With {.Text = title, .FormBorderStyle = FormBorderStyle.FixedDialog,
                    .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False,
                    .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(400, 70)}
                Dim pathBox As New TextBox With {.Name = "txtPath", .Text = startPath, .Location = New Point(10, 10), .Width = 380}
                Dim ok As New Button With {.Text = "OK", .Location = New Point(234, 40)}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(315, 40)}
                ' With noCreate only a folder that exists is taken.
                AddHandler ok.Click, Sub()
                                         If Not noCreate OrElse Directory.Exists(pathBox.Text) Then dialog.DialogResult = DialogResult.OK
                                     End Sub
                dialog.Controls.AddRange({pathBox, ok, cancel})
                dialog.AcceptButton = ok
                dialog.CancelButton = cancel
                If dialog.ShowDialog() = DialogResult.OK Then Return pathBox.Text
                Return ""
            End Using
        End Function

        Public Shared Sub YSUtil_SetTheme(control As Control)
        End Sub

    End Class

    Public Class Clog

        ''' <summary>
        ''' Appends the message to "&lt;moduleName&gt;.log" in the temporary folder.
        ''' </summary>
        Public Sub SaveMessage(moduleName As String, title As String, message As String, showIt As Boolean)
            File.AppendAllText(Path.Combine(Path.GetTempPath(), moduleName & ".log"),
                               Now.ToString("s") & " " & title & ": " & message & Environment.NewLine)
        End Sub

    End Class

End Namespace
