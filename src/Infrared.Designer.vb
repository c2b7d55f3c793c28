Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Infrared
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Infrared))
        Me.txtRawData = New System.Windows.Forms.TextBox()
        Me.txtAnalyzed = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsNotify = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDisp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnHide = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.cmsNotify.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtRawData
        '
        Me.txtRawData.Location = New System.Drawing.Point(75, 6)
        Me.txtRawData.Name = "txtRawData"
        Me.txtRawData.ReadOnly = True
        Me.txtRawData.Size = New System.Drawing.Size(219, 19)
        Me.txtRawData.TabIndex = 0
        '
        'txtAnalyzed
        '
        Me.txtAnalyzed.Location = New System.Drawing.Point(75, 31)
        Me.txtAnalyzed.Name = "txtAnalyzed"
        Me.txtAnalyzed.ReadOnly = True
        Me.txtAnalyzed.Size = New System.Drawing.Size(219, 19)
        Me.txtAnalyzed.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "受信データ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "認識結果"
        '
        'NotifyIcon
        '
        Me.NotifyIcon.ContextMenuStrip = Me.cmsNotify
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "Infrared"
        Me.NotifyIcon.Visible = True
        '
        'cmsNotify
        '
        Me.cmsNotify.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDisp, Me.mnuQuit})
        Me.cmsNotify.Name = "cmsNotify"
        Me.cmsNotify.Size = New System.Drawing.Size(126, 48)
        '
        'mnuDisp
        '
        Me.mnuDisp.Name = "mnuDisp"
        Me.mnuDisp.Size = New System.Drawing.Size(125, 22)
        Me.mnuDisp.Text = "再表示(&D)"
        '
        'mnuQuit
        '
        Me.mnuQuit.Name = "mnuQuit"
        Me.mnuQuit.Size = New System.Drawing.Size(125, 22)
        Me.mnuQuit.Text = "終了(&Q)"
        '
        'btnHide
        '
        Me.btnHide.Location = New System.Drawing.Point(75, 66)
        Me.btnHide.Name = "btnHide"
        Me.btnHide.Size = New System.Drawing.Size(138, 23)
        Me.btnHide.TabIndex = 4
        Me.btnHide.Text = "タスクトレイに収納(&H)"
        Me.btnHide.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.Location = New System.Drawing.Point(219, 66)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 5
        Me.btnQuit.Text = "終了(&Q)"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'Infrared
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(306, 101)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnHide)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAnalyzed)
        Me.Controls.Add(Me.txtRawData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Infrared"
        Me.Text = "Infrared"
        Me.cmsNotify.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRawData As System.Windows.Forms.TextBox
    Friend WithEvents txtAnalyzed As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmsNotify As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnHide As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents mnuDisp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.ToolStripMenuItem

End Class
