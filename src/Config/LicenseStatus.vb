Namespace Config

    ''' <summary>
    ''' Licence state the main form holds in its _licenseState field.
    ''' </summary>
    Friend Enum LicenseStatus
        Unregistered
        Registered
    End Enum

End Namespace
