Public NotInheritable Class SplashScreen

    Private Sub SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Starting at zero opacity keeps the form invisible until the Shown handler fades it in.
        Me.Opacity = 0

        Me.Cursor = Cursors.WaitCursor
        Me.TopMost = False

        '  Set the title of the form.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Version.Text = System.String.Format("Teatro v{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
        Copyright.Text = My.Application.Info.Copyright

        ' The language value defaults to English when the registry has none.
        If Main.InitialSplashScreenDone = False Then
            If CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "Language", "English")) = "English" Then
                lblEngines.Text = "Loading and initialising application ..."
            Else
                lblEngines.Text = "Lade und initialisiere Applikation ..."
            End If

            Main.InitialSplashScreenDone = True
        Else
            lblEngines.Text = "Engine: " + MainForm.ADJS.GetEngineVersion() + " / Control: " + MainForm.ADJS.GetControlVersion() + " / Editor: " + AudioEditor.ASE.GetControlVersion()
        End If
        

        Me.Refresh()

    End Sub

    ' Fade-in Splashscreen
    Private Sub SplashScreen_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim fade As Double = 0.0

        ' Steps of 0.01 give roughly a hundred frames, and Refresh repaints each one because this
        ' loop blocks the message pump.
        Do Until fade > 1.0

            Me.Opacity = fade
            Me.Refresh()
            fade = fade + 0.01

        Loop

        Me.Opacity = 1
        Me.Refresh()

    End Sub

    ' Close splash screen
    Private Sub SplashScreen_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles Me.Click, _
            Logo.Click, Webadress.Click, Version.Click, _
            lblSubtitle.Click, lblEngines.Click, Copyright.Click, ApplicationTitle.Click

        Dim fade As Double = 1.0

        ' Steps of 0.025 give about forty frames, so fading out is faster than fading in.
        Do Until fade < 0.0

            Me.Opacity = fade
            Me.Refresh()
            fade = fade - 0.025

        Loop

        Me.Opacity = 0
        Me.Refresh()
        Me.Close()

    End Sub

End Class
