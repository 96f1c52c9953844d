Namespace My

    ''' <summary>
    ''' Hiding the module name lets callers write My.Settings directly, as FormDFactura does when it
    ''' reads its form and label colours.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.MiteVia.My.MySettings
            Get
                Return Global.MiteVia.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
