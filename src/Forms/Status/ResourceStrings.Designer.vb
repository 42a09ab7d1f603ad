Option Strict On
Option Explicit On


Namespace Forms.Status

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module ResourceStrings

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Backup_for_Outlook.My.Resources", GetType(ResourceStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property RecoveryCompatibleAppRunning() As String
            Get
                Return ResourceManager.GetString("RecoveryCompatibleAppRunning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RecoveryFailedString() As String
            Get
                Return ResourceManager.GetString("RecoveryFailedString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RecoveryIncompatibleBackup() As String
            Get
                Return ResourceManager.GetString("RecoveryIncompatibleBackup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RecoveryReady() As String
            Get
                Return ResourceManager.GetString("RecoveryReady", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RecoveryWelcomeStatus() As String
            Get
                Return ResourceManager.GetString("RecoveryWelcomeStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusBackingUp() As String
            Get
                Return ResourceManager.GetString("StatusBackingUp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusBarAtRisk() As String
            Get
                Return ResourceManager.GetString("StatusBarAtRisk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusBarProtected() As String
            Get
                Return ResourceManager.GetString("StatusBarProtected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusBarUnprotected() As String
            Get
                Return ResourceManager.GetString("StatusBarUnprotected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusCalculatingSize() As String
            Get
                Return ResourceManager.GetString("StatusCalculatingSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusFinalizing() As String
            Get
                Return ResourceManager.GetString("StatusFinalizing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusPrepare() As String
            Get
                Return ResourceManager.GetString("StatusPrepare", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WebsiteLink() As String
            Get
                Return ResourceManager.GetString("WebsiteLink", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property norroRoBuyLink() As String
            Get
                Return ResourceManager.GetString("norroRoBuyLink", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
