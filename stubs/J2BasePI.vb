' Stand-in for the host's J2BasePI library: the interfaces through which the host loads a plug-in.
Namespace J2BasePI
    Public Interface iUserControl
        Property oGrid As J2.myDataGridView
    End Interface

    Public Interface iJ2BasePI
        Inherits iUserControl
        Event PropertyGridSettings As CancelEventHandler
        Event SettingsAction As PluginSettingsEventHandler
        Property enuSettingsType As App_Library.enumPluginSettingsType
        Property GetSuffixName As String
        Sub EditSettings()
        ReadOnly Property Enabled As Boolean
        ReadOnly Property AboutAuthor As String
        ReadOnly Property AboutCopyright As String
        ReadOnly Property AboutDescription As String
        ReadOnly Property AboutFullName As String
        ReadOnly Property AboutDate As Date
        ReadOnly Property AboutVersion As Version
        ReadOnly Property DLLFile As String
        ReadOnly Property ContextMenuStrip As ContextMenuStrip
        ReadOnly Property ToolTipText As String
        ReadOnly Property UID As Guid
        ReadOnly Property Logo As Image
    End Interface

    Public Delegate Sub PluginSettingsEventHandler(sender As Object, e As PluginSettingsEventArgs)

    Public Class PluginSettingsEventArgs
        Inherits EventArgs

        Public Enum enumSettingAction
            GetSetting
            SaveSetting
        End Enum

        Public Property SettingAction As enumSettingAction
        Public Property Plugin As Object
        Public Property SettingName As String
        Public Property SettingValue As String
    End Class

    Public Class App_Library
        Public Enum enumPluginSettingsType
            General
        End Enum
    End Class
End Namespace
