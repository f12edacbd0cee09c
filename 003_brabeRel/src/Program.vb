Imports System.Windows.Forms


Module Program

    Public wifiSiege As Boolean
    Public idSociete As Integer

    ''' <summary>
    ''' Checks for a newer version before showing the splash form; Application.Run then blocks until
    ''' that form closes.
    ''' </summary>
    Public Sub main()
        wifiSiege = False


        Dim _updater As WmAutoUpdate.Updater = New WmAutoUpdate.Updater("http://updates.example/belvozoV2-4/update.xml")
        _updater.CheckForNewVersion()
        Application.Run(New frm_Splash())

    End Sub



End Module
