''' <summary>
''' The calls MainForm2's worker threads hand to the form's own thread.
''' </summary>
Public Delegate Sub MonitorCallback(sender As Object, e As EventArgs)
Public Delegate Sub LayoutCallback()
Public Delegate Sub PopulateCallback()
Public Delegate Sub CompletionCallback()
