Namespace AppFramework.Plugins

    ''' <summary>
    ''' Implemented by every plugin class. Plugin assemblies in the Plugins folder are scanned for
    ''' classes that implement it and carry a PluginAttribute.
    ''' </summary>
    Public Interface IPlugin

        ''' <summary>
        ''' Called once the plugin is loaded, with the running App, the host the program hands to
        ''' plugins, the plugin's own descriptor and its loaded settings.
        ''' </summary>
        Function Initialize(ByVal app As App, ByVal host As PluginHost, ByVal plugin As Plugin, ByVal settings As Object, Optional ByVal reserved As Object = Nothing) As PluginInitializationResults

        ''' <summary>
        ''' Called as the application exits, before plugin settings are saved.
        ''' </summary>
        Sub ShuttingDown(ByVal sender As Object, ByVal e As EventArgs)

    End Interface

    ''' <summary>
    ''' The outcome of IPlugin.Initialize. Unavailable is also the state of a plugin not yet initialised.
    ''' </summary>
    Public Enum PluginInitializationResults
        Unavailable
        OK
    End Enum

    Public Enum PluginTypes
        Standard
    End Enum

    Public Enum PluginEditors
        None
    End Enum

End Namespace
