Imports System.IO

''' <summary>
''' Where MainForm2 keeps its two documents, both in the program's folder: the holdings and the
''' watch list.
''' </summary>
Public Class ConfigStore
    Public HoldingsPath As String = Path.Combine(Application.StartupPath, "holdings.xml")
    Public WatchListPath As String = Path.Combine(Application.StartupPath, "watchlist.xml")
End Class
