''' <summary>
''' Lets the user edit the text of one entry in MainForm2's shared watch-list XML document, matched
''' by the EntryCode attribute value. On load, fonts are sized from MainForm2's scale factor, and
''' keystrokes in the numeric box are limited to digits, one dot and backspace. OK writes the text
''' into the document, saves it to the configured path, clicks the main form's refresh button and
''' closes.
''' </summary>
Public Class SettingsForm
    Public EntryCode As String

    Public Sub New()
        InitializeComponent()
        AddHandler OkButton.Click, AddressOf OkButton_Click
    End Sub

    Private Sub SettingsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CambiarTamanioLetra()

    End Sub
    Private Sub CambiarTamanioLetra()
        ' At a factor of 1 or below, the base size is used unchanged.
        If MainForm2._scaleFactor <= 1 Then
            Me.Font = New Font("Open Sans", MainForm2.BaseFontSize)
            NumericInput.Font = New Font("Open Sans", Me.Font.Size)
            ValueTextBox.Font = New Font("Open Sans", Me.Font.Size)
        Else
            ' Divisors stay above 0.7 since this branch needs a factor over 1. Example: base font
            ' size 12, factor 1.5 gives 10 pt, inputs 10/1.1 ≈ 9.1 pt.
            Me.Font = New Font("Open Sans", (MainForm2.BaseFontSize / (MainForm2._scaleFactor - 0.3)))
            NumericInput.Font = New Font("Open Sans", Me.Font.Size / (MainForm2._scaleFactor - 0.4))
            ValueTextBox.Font = New Font("Open Sans", Me.Font.Size / (MainForm2._scaleFactor - 0.4))
        End If
    End Sub

    Private Sub Validar_Num(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericInput.KeyPress

        If Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = ControlChars.Back Then
            ' A dot is refused once the box already holds one, so at most one decimal point can be
            ' typed.
            If e.KeyChar = "." And InStr(CStr(DirectCast(sender, TextBox).Text), ".") > 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            ' Every other key, including minus, is suppressed.
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Writes the text back as the first child text of the watch-list entry whose code is
    ''' EntryCode, saves the watch list, refreshes it and closes.
    ''' </summary>
    Private Sub OkButton_Click(sender As Object, e As EventArgs)
        ' The loop doesn't stop at the first match, so each entry sharing the code is updated.
        For Each node As Xml.XmlNode In MainForm2.Document.DocumentElement.ChildNodes
            If node.Attributes(StringTable.GetString(342391290)).Value = EntryCode Then
                ' An empty element takes the text directly; otherwise only the first child's text
                ' is replaced.
                If node.FirstChild Is Nothing Then
                    node.InnerText = ValueTextBox.Text
                Else
                    node.FirstChild.InnerText = ValueTextBox.Text
                End If
            End If
        Next
        ' Saving comes before the refresh click, so the file on disk is updated before the main
        ' form's refresh handler runs.
        MainForm2.Document.Save(MainForm2.Config.WatchListPath)
        MainForm2.btnRefresh.PerformClick()
        Me.Close()
    End Sub

    Private Sub cancelarButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        ' Cancel clears the box and closes without touching the document.
        ValueTextBox.Text = String.Empty
        ValueTextBox.Focus()
        Me.Close()

    End Sub
End Class
