Imports System.IO

''' <summary>
''' Where MainForm2 keeps its two documents: the holdings document (loaded as SettingsFile and
''' saved as DocumentPath) and the watch-list document (loaded as DataFilePath and saved as
''' XmlPath), both in the program's folder.
''' </summary>
Public Class ConfigStore
    Public SettingsFile As String = Path.Combine(Application.StartupPath, "holdings.xml")
    Public DataFilePath As String = Path.Combine(Application.StartupPath, "watchlist.xml")

    Public Property DocumentPath As String
        Get
            Return SettingsFile
        End Get
        Set(value As String)
            SettingsFile = value
        End Set
    End Property

    Public Property XmlPath As String
        Get
            Return DataFilePath
        End Get
        Set(value As String)
            DataFilePath = value
        End Set
    End Property
End Class
