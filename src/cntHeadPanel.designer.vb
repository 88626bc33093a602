Namespace cntHaedPanel
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class cntHeadPanel
        Inherits System.Windows.Forms.UserControl

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblHP0 = New System.Windows.Forms.Label()
            Me.lblHP1 = New System.Windows.Forms.Label()
            Me.lblHP2 = New System.Windows.Forms.Label()
            Me.lblHP3 = New System.Windows.Forms.Label()
            Me.lblHP4 = New System.Windows.Forms.Label()
            Me.lblHP5 = New System.Windows.Forms.Label()
            Me.lblHP6 = New System.Windows.Forms.Label()
            Me.lblHP7 = New System.Windows.Forms.Label()
            Me.lblHP8 = New System.Windows.Forms.Label()
            Me.lblHP9 = New System.Windows.Forms.Label()
            Me.SuspendLayout()
            '
            'lblHP0 (title)
            '
            Me.lblHP0.Font = New System.Drawing.Font("IPAGothic", 20.25!, System.Drawing.FontStyle.Bold)
            Me.lblHP0.Location = New System.Drawing.Point(4, 12)
            Me.lblHP0.Name = "lblHP0"
            Me.lblHP0.Size = New System.Drawing.Size(700, 40)
            Me.lblHP0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblHP1 (program id), lblHP2 (version)
            '
            Me.lblHP1.Location = New System.Drawing.Point(800, 12)
            Me.lblHP1.Name = "lblHP1"
            Me.lblHP1.Size = New System.Drawing.Size(100, 20)
            Me.lblHP2.Location = New System.Drawing.Point(900, 12)
            Me.lblHP2.Name = "lblHP2"
            Me.lblHP2.Size = New System.Drawing.Size(100, 20)
            '
            'lblHP3..lblHP9 (store, terminal, staff)
            '
            Me.lblHP3.Location = New System.Drawing.Point(280, 70)
            Me.lblHP3.Name = "lblHP3"
            Me.lblHP3.Size = New System.Drawing.Size(84, 22)
            Me.lblHP4.Location = New System.Drawing.Point(364, 70)
            Me.lblHP4.Name = "lblHP4"
            Me.lblHP4.Size = New System.Drawing.Size(60, 22)
            Me.lblHP5.Location = New System.Drawing.Point(440, 70)
            Me.lblHP5.Name = "lblHP5"
            Me.lblHP5.Size = New System.Drawing.Size(84, 22)
            Me.lblHP6.Location = New System.Drawing.Point(524, 70)
            Me.lblHP6.Name = "lblHP6"
            Me.lblHP6.Size = New System.Drawing.Size(60, 22)
            Me.lblHP7.Location = New System.Drawing.Point(600, 70)
            Me.lblHP7.Name = "lblHP7"
            Me.lblHP7.Size = New System.Drawing.Size(66, 22)
            Me.lblHP8.Location = New System.Drawing.Point(666, 70)
            Me.lblHP8.Name = "lblHP8"
            Me.lblHP8.Size = New System.Drawing.Size(70, 22)
            Me.lblHP9.Location = New System.Drawing.Point(740, 70)
            Me.lblHP9.Name = "lblHP9"
            Me.lblHP9.Size = New System.Drawing.Size(268, 22)
            '
            'cntHeadPanel
            '
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblHP0, Me.lblHP1, Me.lblHP2, Me.lblHP3, Me.lblHP4, Me.lblHP5, Me.lblHP6, Me.lblHP7, Me.lblHP8, Me.lblHP9})
            Me.Font = New System.Drawing.Font("IPAGothic", 12.0!)
            Me.Name = "cntHeadPanel"
            Me.Size = New System.Drawing.Size(1013, 102)
            Me.ResumeLayout(False)
        End Sub

        Friend WithEvents lblHP0 As System.Windows.Forms.Label
        Friend WithEvents lblHP1 As System.Windows.Forms.Label
        Friend WithEvents lblHP2 As System.Windows.Forms.Label
        Friend WithEvents lblHP3 As System.Windows.Forms.Label
        Friend WithEvents lblHP4 As System.Windows.Forms.Label
        Friend WithEvents lblHP5 As System.Windows.Forms.Label
        Friend WithEvents lblHP6 As System.Windows.Forms.Label
        Friend WithEvents lblHP7 As System.Windows.Forms.Label
        Friend WithEvents lblHP8 As System.Windows.Forms.Label
        Friend WithEvents lblHP9 As System.Windows.Forms.Label
    End Class
End Namespace
