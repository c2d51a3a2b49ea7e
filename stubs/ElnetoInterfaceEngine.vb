' Stand-in for the add-in framework's interface assembly (no registry serves it): the two
' interfaces between a module's property page, its prop container and the engine.

Namespace ElnetoInterfaceEngine

    ''' <summary>
    ''' What the prop container calls on a module's property page.
    ''' </summary>
    Public Interface IModulePropAPI
        Sub SetHost(ByRef theHost As Object)
        ReadOnly Property Dirty As Boolean
        WriteOnly Property Enabled As Boolean
        Sub Apply()
        Sub LoadValues()
    End Interface

    ''' <summary>
    ''' What a module reaches of the add-in engine.
    ''' </summary>
    Public Interface IEngineAPI
        Function YSGetFolder(entryId As String, storeId As String) As Microsoft.Office.Interop.Outlook.MAPIFolder
        Sub YSSendMessageToModule(moduleName As String, message As String)
    End Interface

End Namespace
