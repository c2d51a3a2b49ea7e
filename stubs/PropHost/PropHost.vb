' Stand-in for the add-in's prop container, the program that starts a module's property page. It
' makes Outlook (the stand-in), the engine and the host object; creates the page by its ProgId and
' hands it the host; shows it with an Apply button, enabled while the page is dirty, and a status
' line with the last help text, error text and module message.

Public Module PropHost

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New HostForm())
    End Sub

End Module

''' <summary>
''' The window around the page.
''' </summary>
Public Class HostForm
    Inherits Form

    Public ReadOnly Host As Host
    Public ReadOnly Page As Control
    Public ReadOnly ApplyButton As New Button With {.Text = "Apply", .Enabled = False, .Location = New Point(395, 425)}
    Public ReadOnly StatusLine As New Label With {.Location = New Point(8, 405), .Size = New Size(380, 70)}

    Public Sub New()
        Text = "VCard Converter properties"
        ClientSize = New Size(480, 480)
        Host = New Host(Me, New Outlook.Application())
        ' The prop container knows the page by its ProgId only.
        Page = CreateObject("UC1_NET.UC1")
        CType(Page, IModulePropAPI).SetHost(Host)
        AddHandler ApplyButton.Click, Sub()
                                          CType(Page, IModulePropAPI).Apply()
                                          RefreshState()
                                      End Sub
        Controls.AddRange({Page, StatusLine, ApplyButton})
    End Sub

    ''' <summary>
    ''' The Apply button follows the page's Dirty; the status line shows what the page and the
    ''' module last told the host.
    ''' </summary>
    Public Sub RefreshState()
        ApplyButton.Enabled = CType(Page, IModulePropAPI).Dirty
        StatusLine.Text = "Help: " & Host.HelpText & vbCrLf & "Error: " & Host.ErrorText & vbCrLf & "Message: " & Host.ModuleMessage
    End Sub

End Class

''' <summary>
''' The host object the page reaches late-bound: engine, OutlookApplication, OnStatusChange and
''' SetHotHelp.
''' </summary>
Public Class Host
    Public ReadOnly engine As IEngineAPI
    Public HelpText As String = ""
    Public ErrorText As String = ""
    Public ModuleMessage As String = ""
    Private ReadOnly m_form As HostForm
    Private ReadOnly m_outlook As Outlook.Application

    Public Sub New(form As HostForm, outlook As Outlook.Application)
        m_form = form
        m_outlook = outlook
        engine = New Engine(Me, outlook)
    End Sub

    Public Function OutlookApplication() As Outlook.Application
        Return m_outlook
    End Function

    Public Sub OnStatusChange()
        m_form.RefreshState()
    End Sub

    Public Sub SetHotHelp(text As String, errorState As String)
        HelpText = text
        ErrorText = errorState
        m_form.RefreshState()
    End Sub

    Public Sub ShowModuleMessage(moduleName As String, message As String)
        ModuleMessage = moduleName & ": " & message
        m_form.RefreshState()
    End Sub
End Class

''' <summary>
''' Stand-in for the add-in engine, over the Outlook stand-in.
''' </summary>
Public Class Engine
    Implements IEngineAPI

    Private ReadOnly m_host As Host
    Private ReadOnly m_outlook As Outlook.Application

    Public Sub New(host As Host, outlook As Outlook.Application)
        m_host = host
        m_outlook = outlook
    End Sub

    ''' <summary>
    ''' The folder of these ids; Nothing when they are empty or unknown.
    ''' </summary>
    Public Function YSGetFolder(entryId As String, storeId As String) As Outlook.MAPIFolder Implements IEngineAPI.YSGetFolder
        If String.IsNullOrEmpty(entryId) OrElse String.IsNullOrEmpty(storeId) Then Return Nothing
        Try
            Return m_outlook.GetNamespace("MAPI").GetFolderFromID(entryId, storeId)
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

    Public Sub YSSendMessageToModule(moduleName As String, message As String) Implements IEngineAPI.YSSendMessageToModule
        m_host.ShowModuleMessage(moduleName, message)
    End Sub
End Class
