<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tspMain = New System.Windows.Forms.ToolStrip()
        Me.tsbPrev = New System.Windows.Forms.ToolStripButton()
        Me.tslPage = New System.Windows.Forms.ToolStripLabel()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.picMain = New System.Windows.Forms.PictureBox()
        Me.pdcMain = New System.Drawing.Printing.PrintDocument()
        Me.tspMain.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.picMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tspMain
        '
        Me.tspMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrev, Me.tslPage, Me.tsbNext, Me.tsbClose})
        Me.tspMain.Name = "tspMain"
        '
        'tsbPrev
        '
        Me.tsbPrev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPrev.Name = "tsbPrev"
        Me.tsbPrev.Text = "◀ 前頁"
        '
        'tslPage
        '
        Me.tslPage.Name = "tslPage"
        Me.tslPage.Text = "1 / 1"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Text = "次頁 ▶"
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Text = "閉じる"
        '
        'pnlMain
        '
        Me.pnlMain.AutoScroll = True
        Me.pnlMain.BackColor = System.Drawing.Color.Gray
        Me.pnlMain.Controls.Add(Me.picMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Name = "pnlMain"
        '
        'picMain
        '
        Me.picMain.Location = New System.Drawing.Point(10, 10)
        Me.picMain.Name = "picMain"
        Me.picMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        '
        'mFrmRptPrint
        '
        Me.ClientSize = New System.Drawing.Size(840, 900)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.tspMain)
        Me.Name = "mFrmRptPrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "印刷プレビュー"
        Me.tspMain.ResumeLayout(False)
        Me.tspMain.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.picMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tspMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbPrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslPage As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents pdcMain As System.Drawing.Printing.PrintDocument
End Class
