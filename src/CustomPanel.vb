''' <summary>
''' The tab control of MainForm2 that holds the holdings, watch-list and settings pages.
''' </summary>
Public Class CustomPanel
    Inherits TabControl
End Class
