Namespace cntFkeyPanel
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class cntFkeyPanel
        Inherits System.Windows.Forms.UserControl

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer

        ' The twelve function buttons (btnF01..btnF12) are added in New.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblMsg = New System.Windows.Forms.Label()
            Me.pbrBar = New System.Windows.Forms.ProgressBar()
            Me.SuspendLayout()
            '
            'lblMsg
            '
            Me.lblMsg.BackColor = System.Drawing.Color.White
            Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.lblMsg.Location = New System.Drawing.Point(2, 2)
            Me.lblMsg.Name = "lblMsg"
            Me.lblMsg.Size = New System.Drawing.Size(1008, 24)
            Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'pbrBar
            '
            Me.pbrBar.Location = New System.Drawing.Point(2, 28)
            Me.pbrBar.Name = "pbrBar"
            Me.pbrBar.Size = New System.Drawing.Size(1008, 12)
            Me.pbrBar.Visible = False
            '
            'cntFkeyPanel
            '
            Me.Controls.Add(Me.lblMsg)
            Me.Controls.Add(Me.pbrBar)
            Me.Font = New System.Drawing.Font("IPAGothic", 12.0!)
            Me.Name = "cntFkeyPanel"
            Me.Size = New System.Drawing.Size(1012, 100)
            Me.ResumeLayout(False)
        End Sub

        Friend WithEvents lblMsg As System.Windows.Forms.Label
        Friend WithEvents pbrBar As System.Windows.Forms.ProgressBar
    End Class
End Namespace
