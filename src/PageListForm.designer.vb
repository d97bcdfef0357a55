<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageListForm
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageListForm))
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.PageList = New System.Windows.Forms.ListView()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.TopPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopPanel
        '
        Me.TopPanel.Controls.Add(Me.PageList)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "Panel2"
        Me.TopPanel.Size = New System.Drawing.Size(684, 308)
        Me.TopPanel.TabIndex = 0
        '
        'PageList
        '
        Me.PageList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageList.FullRowSelect = True
        Me.PageList.HideSelection = False
        Me.PageList.Location = New System.Drawing.Point(0, 0)
        Me.PageList.Name = "ListView1"
        Me.PageList.Size = New System.Drawing.Size(684, 308)
        Me.PageList.TabIndex = 0
        Me.PageList.UseCompatibleStateImageBehavior = False
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.ActionButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 314)
        Me.BottomPanel.Name = "Panel1"
        Me.BottomPanel.Size = New System.Drawing.Size(684, 47)
        Me.BottomPanel.TabIndex = 1
        '
        'ActionButton
        '
        Me.ActionButton.Location = New System.Drawing.Point(295, 3)
        Me.ActionButton.Name = "Button1"
        Me.ActionButton.Size = New System.Drawing.Size(110, 41)
        Me.ActionButton.TabIndex = 0
        Me.ActionButton.Text = "닫기"
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'PageListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(684, 361)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HistoryForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PRD History"
        Me.TopPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TopPanel As Panel
    Friend WithEvents PageList As ListView
    Friend WithEvents BottomPanel As Panel
    Friend WithEvents ActionButton As Button
End Class
