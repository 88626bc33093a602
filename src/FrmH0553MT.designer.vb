<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmH0553MT
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.lbl処理区分 = New System.Windows.Forms.Label()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.MrsMeisai = New GrapeCity.Win.MultiRow.GcMultiRow()
        Me.Template11 = New H0553MT.Template1()
        Me.SuspendLayout()
        '
        'CntHP
        '
        Me.CntHP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CntHP.Location = New System.Drawing.Point(0, -4)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1013, 102)
        Me.CntHP.TabIndex = 2
        Me.CntHP.TabStop = False
        '
        'lbl処理区分
        '
        Me.lbl処理区分.BackColor = System.Drawing.Color.LightGreen
        Me.lbl処理区分.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl処理区分.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl処理区分.Location = New System.Drawing.Point(4, 62)
        Me.lbl処理区分.Name = "lbl処理区分"
        Me.lbl処理区分.Size = New System.Drawing.Size(256, 28)
        Me.lbl処理区分.TabIndex = 2
        Me.lbl処理区分.Text = "処理区分"
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 616)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1012, 100)
        Me.CntFP.TabIndex = 29
        Me.CntFP.TabStop = False
        '
        'MrsMeisai
        '
        Me.MrsMeisai.AllowClipboard = False
        Me.MrsMeisai.AllowUserToAddRows = False
        Me.MrsMeisai.AllowUserToDeleteRows = False
        Me.MrsMeisai.AllowUserToResize = False
        Me.MrsMeisai.AllowUserToZoom = False
        CellStyle1.BackColor = System.Drawing.Color.Transparent
        CellStyle1.ForeColor = System.Drawing.Color.Black
        CellStyle1.GradientColors = New System.Drawing.Color() {System.Drawing.Color.LightCyan, System.Drawing.Color.LightCyan}
        CellStyle1.GradientDirection = CType(4, GrapeCity.Win.MultiRow.GradientDirection)
        CellStyle1.GradientStyle = CType(3, GrapeCity.Win.MultiRow.GradientStyle)
        Me.MrsMeisai.AlternatingRowsDefaultCellStyle = CellStyle1
        Me.MrsMeisai.Location = New System.Drawing.Point(2, 94)
        Me.MrsMeisai.Name = "MrsMeisai"
        Me.MrsMeisai.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MrsMeisai.Size = New System.Drawing.Size(1010, 518)
        Me.MrsMeisai.TabIndex = 30
        Me.MrsMeisai.Template = Me.Template11
        Me.MrsMeisai.Text = "GcMultiRow1"
        '
        'FrmH0553MT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.MrsMeisai)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.lbl処理区分)
        Me.Controls.Add(Me.CntHP)
        Me.KeyPreview = True
        Me.Name = "FrmH0553MT"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "H0553MT 品番割引入力"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents MrsMeisai As GrapeCity.Win.MultiRow.GcMultiRow
    Friend WithEvents Template11 As Template1
End Class
