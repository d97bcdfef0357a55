<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DigitEntryForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DigitEntryForm))
        Me.FirstInput = New System.Windows.Forms.TextBox()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.SecondInput = New System.Windows.Forms.TextBox()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.ThirdInput = New System.Windows.Forms.TextBox()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ResultInput = New System.Windows.Forms.TextBox()
        Me.ResultLabel = New System.Windows.Forms.Label()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButtonControl = New System.Windows.Forms.Button()
        Me.HeaderPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FirstInput
        '
        Me.FirstInput.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FirstInput.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.FirstInput.Location = New System.Drawing.Point(117, 18)
        Me.FirstInput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FirstInput.Name = "FirstInput"
        Me.FirstInput.ReadOnly = True
        Me.FirstInput.Size = New System.Drawing.Size(327, 25)
        Me.FirstInput.TabIndex = 2
        '
        'FirstLabel
        '
        Me.FirstLabel.AutoSize = True
        Me.FirstLabel.Location = New System.Drawing.Point(12, 20)
        Me.FirstLabel.Name = "FirstLabel"
        Me.FirstLabel.Size = New System.Drawing.Size(68, 20)
        Me.FirstLabel.TabIndex = 1
        Me.FirstLabel.Text = "hướng truyền"
        '
        'SecondInput
        '
        Me.SecondInput.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SecondInput.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SecondInput.Location = New System.Drawing.Point(117, 61)
        Me.SecondInput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SecondInput.Name = "SecondInput"
        Me.SecondInput.Size = New System.Drawing.Size(327, 25)
        Me.SecondInput.TabIndex = 4
        '
        'SecondLabel
        '
        Me.SecondLabel.AutoSize = True
        Me.SecondLabel.Location = New System.Drawing.Point(12, 63)
        Me.SecondLabel.Name = "SecondLabel"
        Me.SecondLabel.Size = New System.Drawing.Size(68, 20)
        Me.SecondLabel.TabIndex = 3
        Me.SecondLabel.Text = "cấu hình truyền"
        '
        'ThirdInput
        '
        Me.ThirdInput.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ThirdInput.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ThirdInput.Location = New System.Drawing.Point(117, 103)
        Me.ThirdInput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ThirdInput.Name = "ThirdInput"
        Me.ThirdInput.Size = New System.Drawing.Size(327, 25)
        Me.ThirdInput.TabIndex = 6
        '
        'ThirdLabel
        '
        Me.ThirdLabel.AutoSize = True
        Me.ThirdLabel.Location = New System.Drawing.Point(12, 105)
        Me.ThirdLabel.Name = "ThirdLabel"
        Me.ThirdLabel.Size = New System.Drawing.Size(68, 20)
        Me.ThirdLabel.TabIndex = 5
        Me.ThirdLabel.Text = "thành phần"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.ResultInput)
        Me.HeaderPanel.Controls.Add(Me.ResultLabel)
        Me.HeaderPanel.Controls.Add(Me.FirstLabel)
        Me.HeaderPanel.Controls.Add(Me.ThirdInput)
        Me.HeaderPanel.Controls.Add(Me.FirstInput)
        Me.HeaderPanel.Controls.Add(Me.ThirdLabel)
        Me.HeaderPanel.Controls.Add(Me.SecondLabel)
        Me.HeaderPanel.Controls.Add(Me.SecondInput)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(462, 181)
        Me.HeaderPanel.TabIndex = 9
        '
        'ResultInput
        '
        Me.ResultInput.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ResultInput.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ResultInput.Location = New System.Drawing.Point(117, 145)
        Me.ResultInput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ResultInput.Name = "ResultInput"
        Me.ResultInput.Size = New System.Drawing.Size(327, 25)
        Me.ResultInput.TabIndex = 8
        '
        'ResultLabel
        '
        Me.ResultLabel.AutoSize = True
        Me.ResultLabel.Location = New System.Drawing.Point(12, 147)
        Me.ResultLabel.Name = "ResultLabel"
        Me.ResultLabel.Size = New System.Drawing.Size(68, 20)
        Me.ResultLabel.TabIndex = 7
        Me.ResultLabel.Text = ""
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.OkButton)
        Me.FooterPanel.Controls.Add(Me.CancelButtonControl)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 196)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(462, 47)
        Me.FooterPanel.TabIndex = 10
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(258, 3)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 35)
        Me.OkButton.TabIndex = 7
        Me.OkButton.Text = "&Ok"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButtonControl
        '
        Me.CancelButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonControl.Location = New System.Drawing.Point(354, 3)
        Me.CancelButtonControl.Name = "CancelButtonControl"
        Me.CancelButtonControl.Size = New System.Drawing.Size(90, 35)
        Me.CancelButtonControl.TabIndex = 8
        Me.CancelButtonControl.Text = "&Cancel"
        Me.CancelButtonControl.UseVisualStyleBackColor = True
        '
        'DigitEntryForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.CancelButtonControl
        Me.ClientSize = New System.Drawing.Size(462, 243)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DigitEntryForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attribute Form"
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FirstInput As TextBox
    Friend WithEvents FirstLabel As Label
    Friend WithEvents SecondInput As TextBox
    Friend WithEvents SecondLabel As Label
    Friend WithEvents ThirdInput As TextBox
    Friend WithEvents ThirdLabel As Label
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents FooterPanel As Panel
    Friend WithEvents CancelButtonControl As Button
    Friend WithEvents OkButton As Button
    Friend WithEvents ResultInput As TextBox
    Friend WithEvents ResultLabel As Label
End Class
