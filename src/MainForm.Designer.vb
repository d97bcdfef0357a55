<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.btnImportXML = New System.Windows.Forms.Button()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.pan_XMLFile = New System.Windows.Forms.Panel()
        Me.chk_CleanFile = New System.Windows.Forms.CheckBox()
        Me.lbl_XMLFile = New System.Windows.Forms.Label()
        Me.pan_XMLFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnImportXML
        '
        Me.btnImportXML.Location = New System.Drawing.Point(16, 26)
        Me.btnImportXML.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnImportXML.Name = "btnImportXML"
        Me.btnImportXML.Size = New System.Drawing.Size(110, 50)
        Me.btnImportXML.TabIndex = 10
        Me.btnImportXML.Text = "Import XML"
        Me.btnImportXML.UseVisualStyleBackColor = True
        '
        'btn_Create
        '
        Me.btnCreate.Location = New System.Drawing.Point(353, 26)
        Me.btnCreate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCreate.Name = "btn_Create"
        Me.btnCreate.Size = New System.Drawing.Size(110, 50)
        Me.btnCreate.TabIndex = 11
        Me.btnCreate.Text = "Create"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'pan_XMLFile
        '
        Me.pan_XMLFile.Controls.Add(Me.chk_CleanFile)
        Me.pan_XMLFile.Controls.Add(Me.lbl_XMLFile)
        Me.pan_XMLFile.Controls.Add(Me.btnCreate)
        Me.pan_XMLFile.Controls.Add(Me.btnImportXML)
        Me.pan_XMLFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_XMLFile.Location = New System.Drawing.Point(0, 0)
        Me.pan_XMLFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pan_XMLFile.Name = "pan_XMLFile"
        Me.pan_XMLFile.Size = New System.Drawing.Size(475, 113)
        Me.pan_XMLFile.TabIndex = 12
        '
        'chk_CleanFile
        '
        Me.chk_CleanFile.AutoSize = True
        Me.chk_CleanFile.Location = New System.Drawing.Point(179, 40)
        Me.chk_CleanFile.Name = "chk_CleanFile"
        Me.chk_CleanFile.Size = New System.Drawing.Size(112, 24)
        Me.chk_CleanFile.TabIndex = 14
        Me.chk_CleanFile.Text = "Clean File"
        Me.chk_CleanFile.UseVisualStyleBackColor = True
        '
        'lbl_XMLFile
        '
        Me.lbl_XMLFile.AutoSize = True
        Me.lbl_XMLFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_XMLFile.Location = New System.Drawing.Point(22, 80)
        Me.lbl_XMLFile.Name = "lbl_XMLFile"
        Me.lbl_XMLFile.Size = New System.Drawing.Size(0, 17)
        Me.lbl_XMLFile.TabIndex = 13
        '
        'DataGenerator
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(475, 113)
        Me.Controls.Add(Me.pan_XMLFile)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataGenerator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Generate Schedule"
        Me.TopMost = True
        Me.pan_XMLFile.ResumeLayout(False)
        Me.pan_XMLFile.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnImportXML As Button
    Friend WithEvents btnCreate As Button
    Friend WithEvents pan_XMLFile As Panel
    Friend WithEvents lbl_XMLFile As Label
    Friend WithEvents chk_CleanFile As CheckBox
End Class
