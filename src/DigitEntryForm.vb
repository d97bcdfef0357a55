Public NotInheritable Class DigitEntryForm

    Public Caption As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub DigitEntryForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ChangeFontSize()
    End Sub

    ''' <summary>
    ''' Also runs on Ok and on Enter (AcceptButton), so sizes are recomputed from MainForm2 each
    ''' time.
    ''' </summary>
    Private Sub ChangeFontSize() Handles OkButton.Click
        If MainForm2._scaleFactor <= 1 Then
            Me.Font = New Font("Segoe UI", CSng(MainForm2.BaseFontSize))
            FirstInput.Font = New Font("Segoe UI", Me.Font.Size)
            SecondInput.Font = New Font("Segoe UI", Me.Font.Size)
            ThirdInput.Font = New Font("Segoe UI", Me.Font.Size)
            ResultInput.Font = New Font("Segoe UI", Me.Font.Size)
        Else
            ' Me.Font is set first because the inputs divide its already-scaled size: scale 1.5
            ' and base font size 12 give 12/1.2 = 10 for the form, then 10/1.1 ≈ 9.1 for the inputs.
            Me.Font = New Font("Segoe UI", CSng(MainForm2.BaseFontSize / (MainForm2._scaleFactor - 0.3)))
            FirstInput.Font = New Font("Segoe UI", CSng(Me.Font.Size / (MainForm2._scaleFactor - 0.4)))
            SecondInput.Font = New Font("Segoe UI", CSng(Me.Font.Size / (MainForm2._scaleFactor - 0.4)))
            ThirdInput.Font = New Font("Segoe UI", CSng(Me.Font.Size / (MainForm2._scaleFactor - 0.4)))
            ResultInput.Font = New Font("Segoe UI", CSng(Me.Font.Size / (MainForm2._scaleFactor - 0.4)))
        End If
    End Sub

    Private Sub NumericTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FirstInput.KeyPress, SecondInput.KeyPress, ThirdInput.KeyPress
        ' Allow digits, the dot and control keys (e.g., backspace)
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = ChrW(Keys.Back) Then
            'Now only let only one Dot character (".") that is the Decimal separator
            If e.KeyChar = "." And InStr(DirectCast(sender, TextBox).Text, ".") > 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Escape runs this too; the fields are emptied before Close, so the caller reads empty
    ''' strings.
    ''' </summary>
    Private Sub CancelButtonControl_Click(sender As Object, e As EventArgs) Handles CancelButtonControl.Click
        FirstInput.Text = String.Empty
        SecondInput.Text = String.Empty
        ThirdInput.Text = String.Empty
        ResultInput.Text = String.Empty
        SecondInput.Focus()
        Me.Close()
    End Sub

End Class
