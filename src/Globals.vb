''' <summary>
''' Exposes two public string constants, m_section and m_friendlyName, usable project-wide without
''' qualification.
''' </summary>
Module Globals

    '!! GENERIC GLOBAL VARIABLES
    Public Const m_section As String = "VCardConverter"
    Public Const m_friendlyName As String = "VCard Converter"

End Module
