Partial Class 储值卡充值
    Inherits System.Windows.Forms.Form

    '窗体重写 dispose 以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    'Windows 窗体设计器需要以下过程
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    Protected WithEvents DataGrid1 As myDataGrid.myDataGrid
    Protected WithEvents BtnExit As System.Windows.Forms.Button
    Protected WithEvents BtnLoad As System.Windows.Forms.Button
    Friend WithEvents lblczje As System.Windows.Forms.Label
    Protected WithEvents BtnCZ As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents jine2 As System.Windows.Forms.TextBox
    Friend WithEvents findKH As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DataGrid1 = New myDataGrid.myDataGrid
        Me.BtnExit = New System.Windows.Forms.Button
        Me.BtnLoad = New System.Windows.Forms.Button
        Me.BtnCZ = New System.Windows.Forms.Button
        Me.jine2 = New System.Windows.Forms.TextBox
        Me.lblczje = New System.Windows.Forms.Label
        Me.findKH = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGrid1
        '
        Me.DataGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGrid1.CaptionVisible = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(426, 120)
        Me.DataGrid1.TabIndex = 1
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnExit.Location = New System.Drawing.Point(340, 217)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(64, 23)
        Me.BtnExit.TabIndex = 6
        Me.BtnExit.Text = "退出"
        '
        'BtnLoad
        '
        Me.BtnLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLoad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnLoad.Location = New System.Drawing.Point(88, 190)
        Me.BtnLoad.Name = "BtnLoad"
        Me.BtnLoad.Size = New System.Drawing.Size(64, 23)
        Me.BtnLoad.TabIndex = 0
        Me.BtnLoad.Text = "查找"
        '
        'BtnCZ
        '
        Me.BtnCZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCZ.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCZ.Location = New System.Drawing.Point(249, 190)
        Me.BtnCZ.Name = "BtnCZ"
        Me.BtnCZ.Size = New System.Drawing.Size(64, 23)
        Me.BtnCZ.TabIndex = 15
        Me.BtnCZ.Text = "充值"
        '
        'jine2
        '
        Me.jine2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.jine2.Location = New System.Drawing.Point(249, 163)
        Me.jine2.Name = "jine2"
        Me.jine2.Size = New System.Drawing.Size(90, 21)
        Me.jine2.TabIndex = 12
        '
        'lblczje
        '
        Me.lblczje.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblczje.Location = New System.Drawing.Point(249, 146)
        Me.lblczje.Name = "lblczje"
        Me.lblczje.Size = New System.Drawing.Size(76, 16)
        Me.lblczje.TabIndex = 14
        Me.lblczje.Text = "充值金额"
        '
        'findKH
        '
        Me.findKH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.findKH.Location = New System.Drawing.Point(88, 163)
        Me.findKH.Name = "findKH"
        Me.findKH.Size = New System.Drawing.Size(90, 21)
        Me.findKH.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(86, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "卡号"
        '
        '储值卡充值
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(427, 270)
        Me.Controls.Add(Me.BtnCZ)
        Me.Controls.Add(Me.jine2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblczje)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.findKH)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.BtnLoad)
        Me.Name = "储值卡充值"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "储值卡查询充值"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
