Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports VellaZa.Suite.FileSystem

Namespace AppFramework.Plugins
    ''' <summary>
    ''' Base Plugin Settings class to be used by plugin settings classes
    ''' </summary>
    <Serializable()>
    Public Class PluginSettings
        <JsonIgnore()>
        Protected friend parentPlugin As plugin

        Public Sub New(parentPlugin As plugin)
            Me.parentPlugin = parentPlugin
        End Sub

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Save
        ''' </summary>
        Public Sub Save()
            ' Requires parentPlugin. The parameterless constructor leaves it Nothing, so Save then
            ' throws. It writes the parent's Settings object, which need not be this instance.
            FileSystem.IO.File.Serializer.SaveJson(parentPlugin.Settings, parentPlugin.SettingsFilename, FileSystem.IO.File.Serializer.SerializerOptions.None)
        End Sub

    End Class
End Namespace
