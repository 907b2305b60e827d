' Builds and holds the global settings and the local settings, the latter made from the given MAC
' address. Construction errors go to ShowError instead of propagating.
Imports LiveLineD20.LiveLine20Functions

Public Class Settings
    'public enumerations
    Public Enum StartUp
        SETTINGS = 0
        POS = 1
        ANALYSIS = 2
        CASHIER = 3
        KDS = 4
    End Enum

    Private objGlobalSetting As GlobalSettings
    Private objLocalSetting As LocalSettings

    Public ReadOnly Property GlobalSetting() As GlobalSettings
        Get
            Return objGlobalSetting
        End Get
    End Property

    Public ReadOnly Property LocalSetting() As LocalSettings
        Get
            Return objLocalSetting
        End Get
    End Property

    Public Sub New(ByVal LocalMACAddress As String)
        Try
            objGlobalSetting = New GlobalSettings
            ' If GlobalSettings fails, both properties return Nothing; if only this fails,
            ' GlobalSetting is still set.
            objLocalSetting = New LocalSettings(LocalMACAddress)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
End Class
