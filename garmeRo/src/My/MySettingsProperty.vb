Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' My.Settings: the one shared MySettings instance.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        ''' <summary>
        ''' The help keyword attribute makes the editor's help lookup for this property use the
        ''' topic My.Settings.
        ''' </summary>
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.garmeRo.My.MySettings
            Get
                ' Nothing is created here; each read hands back whatever MySettings.Default holds
                ' at that moment.
                Return Global.garmeRo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
