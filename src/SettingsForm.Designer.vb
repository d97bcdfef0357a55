<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SettingsForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsForm))
        Me.NumericInput = New System.Windows.Forms.TextBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.UpperPanel = New System.Windows.Forms.Panel()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.ValueTextBox = New System.Windows.Forms.TextBox()
        Me.UpperPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'NumericInput
        '
        Me.NumericInput.Font = New System.Drawing.Font("Open Sans", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.NumericInput.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NumericInput.Location = New System.Drawing.Point(117, 18)
        Me.NumericInput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NumericInput.Name = "NumericInput"
        Me.NumericInput.ReadOnly = True
        Me.NumericInput.Size = New System.Drawing.Size(327, 25)
        Me.NumericInput.TabIndex = 2
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(12, 20)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.Size = New System.Drawing.Size(68, 20)
        Me.HintLabel.TabIndex = 1
        Me.HintLabel.Text = "Articulo:"
        '
        'UpperPanel
        '
        Me.UpperPanel.Controls.Add(Me.CaptionLabel)
        Me.UpperPanel.Controls.Add(Me.ValueTextBox)
        Me.UpperPanel.Controls.Add(Me.HintLabel)
        Me.UpperPanel.Controls.Add(Me.NumericInput)
        Me.UpperPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.UpperPanel.Location = New System.Drawing.Point(0, 0)
        Me.UpperPanel.Name = "UpperPanel"
        Me.UpperPanel.Size = New System.Drawing.Size(462, 120)
        Me.UpperPanel.TabIndex = 9
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.OkButton)
        Me.ButtonPanel.Controls.Add(Me.CancelButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 122)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(462, 47)
        Me.ButtonPanel.TabIndex = 10
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(258, 0)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 35)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "Aceptar"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(354, 0)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(90, 35)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "Cancelar"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Location = New System.Drawing.Point(12, 63)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(68, 20)
        Me.CaptionLabel.TabIndex = 3
        Me.CaptionLabel.Text = "Ubicacion:"
        '
        'ValueTextBox
        '
        Me.ValueTextBox.Font = New System.Drawing.Font("Open Sans", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ValueTextBox.Location = New System.Drawing.Point(117, 61)
        Me.ValueTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ValueTextBox.Name = "ValueTextBox"
        Me.ValueTextBox.Size = New System.Drawing.Size(327, 25)
        Me.ValueTextBox.TabIndex = 4
        '
        'SettingsForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(462, 169)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.UpperPanel)
        Me.Font = New System.Drawing.Font("Open Sans", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Buscar Articulo"
        Me.UpperPanel.ResumeLayout(False)
        Me.UpperPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NumericInput As TextBox
    Friend WithEvents HintLabel As Label
    Friend WithEvents UpperPanel As Panel
    Friend WithEvents ButtonPanel As Panel
    Friend Shadows WithEvents CancelButton As Button
    Friend WithEvents OkButton As Button
    Friend WithEvents CaptionLabel As Label
    Friend WithEvents ValueTextBox As TextBox
End Class
