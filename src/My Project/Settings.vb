Imports System.Configuration
Namespace My
    ' The user settings, kept in the user's own user.config.
    Friend NotInheritable Class MySettings
        Inherits ApplicationSettingsBase

        ''' <summary>
        ''' The one shared instance; the program and the tests both read and write settings through
        ''' it, so a value set here is what the form sees when it loads.
        ''' </summary>
        Public Shared ReadOnly Property [Default] As MySettings = New MySettings()

        ''' <summary>
        ''' The value is stored per user; the default applies only until a value has been saved, so
        ''' AutoTransfer starts off.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property AutoTransfer As Boolean
            Get
                Return CType(Me("AutoTransfer"), Boolean)
            End Get
            Set(value As Boolean)
                Me("AutoTransfer") = value
            End Set
        End Property

        ''' <summary>
        ''' The tests treat an empty FileName as "no file chosen yet", and the form then asks for a
        ''' file.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property FileName As String
            Get
                Return CType(Me("FileName"), String)
            End Get
            Set(value As String)
                Me("FileName") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property FileTitle As String
            Get
                Return CType(Me("FileTitle"), String)
            End Get
            Set(value As String)
                Me("FileTitle") = value
            End Set
        End Property

        ''' <summary>
        ''' The text "0, 0" is converted to a Point, giving (0, 0).
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("0, 0")>
        Public Property Location As Point
            Get
                Return CType(Me("Location"), Point)
            End Get
            Set(value As Point)
                Me("Location") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Lets callers write My.Settings instead of the module's full name.
    ''' </summary>
    <HideModuleName()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
