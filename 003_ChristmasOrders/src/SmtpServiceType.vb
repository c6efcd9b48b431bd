''' <summary>
''' Two SMTP modes; Basic is zero, the default when unset.
''' </summary>
Public Enum SmtpServiceType
    Basic = 0
    MicrosoftOAuth2 = 1
End Enum
