Namespace My
    ' The following events are available for MyApplication:
    ' Startup: Raised when the application starts, before the startup form is created.
    ' Shutdown: Raised after all application forms are closed.
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            paruosti()
        End Sub

        ''' <summary>
        ''' Start-up work, done once per process.
        ''' </summary>
        Friend Shared Sub paruosti()
            pataisytiNustatymus()
            ' PDFsharp finds no fonts on Linux by itself.
            PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver()
        End Sub

        ''' <summary>
        ''' Mono's My.Settings.Save() writes every user setting not assigned during the run as an
        ''' empty value, so each one is assigned its own current value once.
        ''' </summary>
        Private Shared Sub pataisytiNustatymus()
            For Each nustatymas As Configuration.SettingsProperty In My.Settings.Properties
                If nustatymas.Attributes.Contains(GetType(Configuration.UserScopedSettingAttribute)) Then
                    My.Settings(nustatymas.Name) = My.Settings(nustatymas.Name)
                End If
            Next
        End Sub
    End Class
End Namespace
