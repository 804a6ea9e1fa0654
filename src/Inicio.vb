Imports System.Configuration
Module Inicio
    ''' <summary>
    ''' Start: takes the settings from the program's config file and opens the main window.
    ''' </summary>
    Sub Main()
        ' Configurar runs before the window opens, since the form's lookups and messages use CnAcc
        ' and Letrero, which it sets.
        Configurar()
        Application.EnableVisualStyles()
        Application.Run(Frm_Principal)
    End Sub

    Sub Configurar()
        ' The settings come from the config file of this assembly's own file; a missing key yields
        ' Nothing here, and reading its Value then throws.
        Dim Ajustes As KeyValueConfigurationCollection = ConfigurationManager.OpenExeConfiguration(GetType(Inicio).Assembly.Location).AppSettings.Settings
        Letrero = Ajustes("Letrero").Value
        NTienda = CInt(Ajustes("NTienda").Value)
        ContraTienda = Ajustes("ContraTienda").Value
        TEBodega = CInt(Ajustes("TEBodega").Value)
        CadConex = Ajustes("NominasSis").Value
        Cnx = CadConex
        ' CnAcc gets its string from StringAccess(), while the two lines below reuse the
        ' NominasSis string.
        CnAcc.ConnectionString = StringAccess()
        CnMsql.ConnectionString = CadConex
        Cn.ConnectionString = Cnx
    End Sub
End Module
