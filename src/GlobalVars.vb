''' <summary>
''' Holds process-wide state in shared properties: a database-locked flag that starts False, the
''' time a captcha was last loaded, and a string value, which both stay unset until assigned. Each
''' property is a plain get and set, with no locking or checks.
''' </summary>
Public Class GlobalVars
    Private Shared bitIsDatabaseLocked As Boolean = False
    Public Shared Property isDatabaseLocked() As Boolean
        Get
            Return bitIsDatabaseLocked
        End Get
        Set(ByVal value As Boolean)
            bitIsDatabaseLocked = value
        End Set
    End Property

    Private Shared dteLastCaptchaLoad As Date
    Public Shared Property LastCaptchaLoad() As Date
        Get
            Return dteLastCaptchaLoad
        End Get
        Set(ByVal value As Date)
            dteLastCaptchaLoad = value
        End Set
    End Property

    Private Shared strSciHubCfduid As String
    Public Shared Property SciHubCfduid() As String
        Get
            Return strSciHubCfduid
        End Get
        Set(ByVal value As String)
            strSciHubCfduid = value
        End Set
    End Property
End Class
