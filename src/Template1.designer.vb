<System.ComponentModel.ToolboxItem(True)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Template1
    Inherits GrapeCity.Win.MultiRow.Template

    'Component は Template を実装するクラスをオーバーライドします。
    'コンポーネントの一覧をクリーンアップするために dispose を使用してください。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャはコンポーネント デザイナで必要です。
    'コンポーネント デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Border_x As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x01 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x01 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x02 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x02 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x03 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x03 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x04 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x04 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x05 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x05 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x06 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x06 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x07 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x07 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x08 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x08 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x09 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x09 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x10 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x10 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x11 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x11 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x12 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x12 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x13 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x13 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x14 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x14 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x15 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x15 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x16 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x16 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x17 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x17 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x18 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle_x19 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle_x20 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x20 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x21 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x21 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x22 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border_x22 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle_x23 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle_x24 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Me.ColumnHeaderSection1 = New GrapeCity.Win.MultiRow.ColumnHeaderSection()
        Me.Head01 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.Head02 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.Head03 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.Head04 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.Head05 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.Head06 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.Head07 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell8 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell9 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell10 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell11 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.MAKER = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.MAKER_NM = New GrapeCity.Win.MultiRow.LabelCell()
        Me.HINBAN = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.HINBAN_NM = New GrapeCity.Win.MultiRow.LabelCell()
        Me.UKINS = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.NEW_UKINS = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.SAGAKU = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.BUMON = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.UKIN = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.chkDelete = New GrapeCity.Win.MultiRow.CheckBoxCell()
        Me.GYO = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Border_x.Outline = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.Black)
        Me.Row.Border = Border_x
        Me.Row.Cells.Add(Me.UKIN)
        Me.Row.Cells.Add(Me.MAKER)
        Me.Row.Cells.Add(Me.MAKER_NM)
        Me.Row.Cells.Add(Me.HINBAN)
        Me.Row.Cells.Add(Me.HINBAN_NM)
        Me.Row.Cells.Add(Me.UKINS)
        Me.Row.Cells.Add(Me.NEW_UKINS)
        Me.Row.Cells.Add(Me.chkDelete)
        Me.Row.Cells.Add(Me.GYO)
        Me.Row.Cells.Add(Me.BUMON)
        Me.Row.Cells.Add(Me.SAGAKU)
        Me.Row.Height = 22
        Me.ColumnHeaderSection1.Cells.Add(Me.Head01)
        Me.ColumnHeaderSection1.Cells.Add(Me.Head02)
        Me.ColumnHeaderSection1.Cells.Add(Me.Head03)
        Me.ColumnHeaderSection1.Cells.Add(Me.Head04)
        Me.ColumnHeaderSection1.Cells.Add(Me.Head05)
        Me.ColumnHeaderSection1.Cells.Add(Me.Head06)
        Me.ColumnHeaderSection1.Cells.Add(Me.Head07)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell8)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell9)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell10)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell11)
        Me.ColumnHeaderSection1.Height = 28
        Me.ColumnHeaderSection1.Name = "ColumnHeaderSection1"
        Me.Head01.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Head01.Location = New System.Drawing.Point(42, 0)
        Me.Head01.Name = "Head01"
        Me.Head01.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.Head01.Size = New System.Drawing.Size(85, 28)
        CellStyle_x01.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x01.Border = Border_x01
        CellStyle_x01.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x01.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x01.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x01.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x01.TextAngle = 0!
        CellStyle_x01.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x01.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x01.TextIndent = 0
        CellStyle_x01.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.Head01.Style = CellStyle_x01
        Me.Head01.TabIndex = 0
        Me.Head01.Value = "aaa"
        Me.Head02.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Head02.Location = New System.Drawing.Point(127, 0)
        Me.Head02.Name = "Head02"
        Me.Head02.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.Head02.Size = New System.Drawing.Size(160, 28)
        CellStyle_x02.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x02.Border = Border_x02
        CellStyle_x02.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x02.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x02.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x02.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x02.TextAngle = 0!
        CellStyle_x02.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x02.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x02.TextIndent = 0
        CellStyle_x02.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.Head02.Style = CellStyle_x02
        Me.Head02.TabIndex = 0
        Me.Head02.Value = "メーカー名称"
        Me.Head03.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Head03.Location = New System.Drawing.Point(287, 0)
        Me.Head03.Name = "Head03"
        Me.Head03.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.Head03.Size = New System.Drawing.Size(130, 28)
        CellStyle_x03.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x03.Border = Border_x03
        CellStyle_x03.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x03.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x03.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x03.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x03.TextAngle = 0!
        CellStyle_x03.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x03.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x03.TextIndent = 0
        CellStyle_x03.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.Head03.Style = CellStyle_x03
        Me.Head03.TabIndex = 0
        Me.Head03.Value = "品 番"
        Me.Head04.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Head04.Location = New System.Drawing.Point(417, 0)
        Me.Head04.Name = "Head04"
        Me.Head04.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.Head04.Size = New System.Drawing.Size(250, 28)
        CellStyle_x04.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x04.Border = Border_x04
        CellStyle_x04.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x04.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x04.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x04.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x04.TextAngle = 0!
        CellStyle_x04.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x04.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x04.TextIndent = 0
        CellStyle_x04.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.Head04.Style = CellStyle_x04
        Me.Head04.TabIndex = 0
        Me.Head04.Value = "品番名称"
        Me.Head05.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Head05.Location = New System.Drawing.Point(667, 0)
        Me.Head05.Name = "Head05"
        Me.Head05.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.Head05.Size = New System.Drawing.Size(99, 28)
        CellStyle_x05.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x05.Border = Border_x05
        CellStyle_x05.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x05.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x05.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x05.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x05.TextAngle = 0!
        CellStyle_x05.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x05.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x05.TextIndent = 0
        CellStyle_x05.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.Head05.Style = CellStyle_x05
        Me.Head05.TabIndex = 0
        Me.Head05.Value = "元売価(込み)"
        Me.Head06.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Head06.Location = New System.Drawing.Point(766, 0)
        Me.Head06.Name = "Head06"
        Me.Head06.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.Head06.Size = New System.Drawing.Size(95, 28)
        CellStyle_x06.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x06.Border = Border_x06
        CellStyle_x06.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x06.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x06.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x06.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x06.TextAngle = 0!
        CellStyle_x06.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x06.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x06.TextIndent = 0
        CellStyle_x06.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.Head06.Style = CellStyle_x06
        Me.Head06.TabIndex = 0
        Me.Head06.Value = "新売価(込み)"
        Me.Head07.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Head07.Location = New System.Drawing.Point(861, 0)
        Me.Head07.Name = "Head07"
        Me.Head07.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.Head07.Size = New System.Drawing.Size(86, 28)
        CellStyle_x07.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x07.Border = Border_x07
        CellStyle_x07.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x07.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x07.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x07.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x07.TextAngle = 0!
        CellStyle_x07.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x07.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x07.TextIndent = 0
        CellStyle_x07.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.Head07.Style = CellStyle_x07
        Me.Head07.TabIndex = 0
        Me.Head07.Value = "差額"
        Me.ColumnHeaderCell8.Location = New System.Drawing.Point(937, 0)
        Me.ColumnHeaderCell8.Name = "ColumnHeaderCell8"
        Me.ColumnHeaderCell8.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.ColumnHeaderCell8.Size = New System.Drawing.Size(0, 28)
        CellStyle_x08.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x08.Border = Border_x08
        CellStyle_x08.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x08.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x08.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x08.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x08.TextAngle = 0!
        CellStyle_x08.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x08.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x08.TextIndent = 0
        CellStyle_x08.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell8.Style = CellStyle_x08
        Me.ColumnHeaderCell8.TabIndex = 0
        Me.ColumnHeaderCell9.Location = New System.Drawing.Point(937, 0)
        Me.ColumnHeaderCell9.Name = "ColumnHeaderCell9"
        Me.ColumnHeaderCell9.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.ColumnHeaderCell9.Size = New System.Drawing.Size(0, 28)
        CellStyle_x09.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x09.Border = Border_x09
        CellStyle_x09.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x09.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x09.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x09.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x09.TextAngle = 0!
        CellStyle_x09.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x09.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x09.TextIndent = 0
        CellStyle_x09.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell9.Style = CellStyle_x09
        Me.ColumnHeaderCell9.TabIndex = 0
        Me.ColumnHeaderCell10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell10.Location = New System.Drawing.Point(947, 0)
        Me.ColumnHeaderCell10.Name = "ColumnHeaderCell10"
        Me.ColumnHeaderCell10.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.ColumnHeaderCell10.Size = New System.Drawing.Size(44, 28)
        CellStyle_x10.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x10.Border = Border_x10
        CellStyle_x10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x10.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x10.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x10.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x10.TextAngle = 0!
        CellStyle_x10.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x10.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x10.TextIndent = 0
        CellStyle_x10.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell10.Style = CellStyle_x10
        Me.ColumnHeaderCell10.TabIndex = 0
        Me.ColumnHeaderCell10.Value = "削除"
        Me.ColumnHeaderCell11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell11.Location = New System.Drawing.Point(0, 0)
        Me.ColumnHeaderCell11.Name = "ColumnHeaderCell11"
        Me.ColumnHeaderCell11.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ContainedCells
        Me.ColumnHeaderCell11.Size = New System.Drawing.Size(42, 28)
        CellStyle_x11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle_x11.Border = Border_x11
        CellStyle_x11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x11.ForeColor = System.Drawing.SystemColors.Info
        CellStyle_x11.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x11.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x11.TextAngle = 0!
        CellStyle_x11.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x11.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x11.TextIndent = 0
        CellStyle_x11.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell11.Style = CellStyle_x11
        Me.ColumnHeaderCell11.TabIndex = 1
        Me.ColumnHeaderCell11.Value = "行"
        Me.MAKER.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MAKER.InterceptArrowKeys = False
        Me.MAKER.Location = New System.Drawing.Point(42, 0)
        Me.MAKER.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.MAKER.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MAKER.Name = "MAKER"
        Me.MAKER.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.MAKER.ShowSpinButtonInEditState = False
        Me.MAKER.Size = New System.Drawing.Size(85, 22)
        CellStyle_x12.BackColor = System.Drawing.SystemColors.Window
        Border_x12.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x12.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x12.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x12.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle_x12.Border = Border_x12
        CellStyle_x12.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle_x12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x12.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle_x12.ImeMode = System.Windows.Forms.ImeMode.Disable
        CellStyle_x12.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Normal
        CellStyle_x12.Multiline = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        CellStyle_x12.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle_x12.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.MAKER.Style = CellStyle_x12
        Me.MAKER.TabIndex = 1
        Me.MAKER.Value = 0.0R
        Me.MAKER_NM.Location = New System.Drawing.Point(127, 0)
        Me.MAKER_NM.Name = "MAKER_NM"
        Me.MAKER_NM.Selectable = False
        Me.MAKER_NM.Size = New System.Drawing.Size(160, 22)
        CellStyle_x13.BackColor = System.Drawing.SystemColors.Window
        Border_x13.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x13.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x13.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x13.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle_x13.Border = Border_x13
        CellStyle_x13.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle_x13.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x13.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle_x13.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle_x13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle_x13.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Normal
        CellStyle_x13.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle_x13.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x13.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x13.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.MAKER_NM.Style = CellStyle_x13
        Me.MAKER_NM.TabIndex = 0
        Me.MAKER_NM.Value = ""
        Me.HINBAN.Location = New System.Drawing.Point(287, 0)
        Me.HINBAN.Name = "HINBAN"
        Me.HINBAN.Size = New System.Drawing.Size(130, 22)
        CellStyle_x14.BackColor = System.Drawing.SystemColors.Window
        Border_x14.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x14.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x14.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x14.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle_x14.Border = Border_x14
        CellStyle_x14.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle_x14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x14.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle_x14.ImeMode = System.Windows.Forms.ImeMode.Disable
        CellStyle_x14.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Normal
        CellStyle_x14.Multiline = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        CellStyle_x14.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle_x14.TextAngle = 0!
        CellStyle_x14.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x14.TextIndent = 0
        CellStyle_x14.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.HINBAN.Style = CellStyle_x14
        Me.HINBAN.TabIndex = 2
        Me.HINBAN_NM.Location = New System.Drawing.Point(417, 0)
        Me.HINBAN_NM.Name = "HINBAN_NM"
        Me.HINBAN_NM.Selectable = False
        Me.HINBAN_NM.Size = New System.Drawing.Size(250, 22)
        CellStyle_x15.BackColor = System.Drawing.SystemColors.Window
        Border_x15.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x15.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x15.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x15.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle_x15.Border = Border_x15
        CellStyle_x15.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle_x15.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x15.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle_x15.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x15.ImeMode = System.Windows.Forms.ImeMode.Disable
        CellStyle_x15.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Normal
        CellStyle_x15.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle_x15.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x15.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle_x15.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[False]
        Me.HINBAN_NM.Style = CellStyle_x15
        Me.HINBAN_NM.TabIndex = 0
        Me.HINBAN_NM.Value = ""
        Me.UKINS.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UKINS.InterceptArrowKeys = False
        Me.UKINS.Location = New System.Drawing.Point(667, 0)
        Me.UKINS.Name = "UKINS"
        Me.UKINS.ReadOnly = True
        Me.UKINS.Selectable = False
        Me.UKINS.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.UKINS.ShowSpinButtonInEditState = False
        Me.UKINS.Size = New System.Drawing.Size(99, 22)
        CellStyle_x16.BackColor = System.Drawing.SystemColors.Window
        Border_x16.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x16.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x16.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x16.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle_x16.Border = Border_x16
        CellStyle_x16.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle_x16.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x16.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle_x16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle_x16.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Normal
        CellStyle_x16.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle_x16.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.UKINS.Style = CellStyle_x16
        Me.UKINS.TabIndex = 0
        Me.UKINS.ThousandsSeparator = True
        Me.UKINS.Value = 0.0R
        Me.NEW_UKINS.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NEW_UKINS.InterceptArrowKeys = False
        Me.NEW_UKINS.Location = New System.Drawing.Point(766, 0)
        Me.NEW_UKINS.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.NEW_UKINS.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NEW_UKINS.Name = "NEW_UKINS"
        Me.NEW_UKINS.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.NEW_UKINS.ShowSpinButtonInEditState = False
        Me.NEW_UKINS.Size = New System.Drawing.Size(95, 22)
        CellStyle_x17.BackColor = System.Drawing.SystemColors.Window
        Border_x17.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x17.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x17.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x17.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle_x17.Border = Border_x17
        CellStyle_x17.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle_x17.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x17.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle_x17.ImeMode = System.Windows.Forms.ImeMode.Disable
        CellStyle_x17.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Normal
        CellStyle_x17.Multiline = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        CellStyle_x17.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle_x17.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.NEW_UKINS.Style = CellStyle_x17
        Me.NEW_UKINS.TabIndex = 3
        Me.NEW_UKINS.ThousandsSeparator = True
        Me.NEW_UKINS.Value = 0.0R
        Me.SAGAKU.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.SAGAKU.InterceptArrowKeys = False
        Me.SAGAKU.Location = New System.Drawing.Point(861, 0)
        Me.SAGAKU.Name = "SAGAKU"
        Me.SAGAKU.ReadOnly = True
        Me.SAGAKU.Selectable = False
        Me.SAGAKU.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.SAGAKU.ShowSpinButtonInEditState = False
        Me.SAGAKU.Size = New System.Drawing.Size(86, 22)
        CellStyle_x18.BackColor = System.Drawing.Color.White
        CellStyle_x18.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x18.ForeColor = System.Drawing.Color.Red
        CellStyle_x18.Format = "#,##0"
        CellStyle_x18.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle_x19.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x19.ForeColor = System.Drawing.Color.Black
        CellStyle_x19.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        Me.SAGAKU.Style = New GrapeCity.Win.MultiRow.ConditionalCellStyle(New GrapeCity.Win.MultiRow.ConditionalCellStyleItem() {New GrapeCity.Win.MultiRow.ConditionalCellStyleItem(CellStyle_x18, GrapeCity.Win.MultiRow.ConditionalCellStyleOperator.LessThan, New Decimal(New Integer() {0, 0, 0, 0}), New Decimal(New Integer() {0, 0, 0, 0})), New GrapeCity.Win.MultiRow.ConditionalCellStyleItem(CellStyle_x19, GrapeCity.Win.MultiRow.ConditionalCellStyleOperator.GreaterOrEqual, New Decimal(New Integer() {0, 0, 0, 0}), New Decimal(New Integer() {0, 0, 0, 0}))})
        Me.SAGAKU.TabIndex = 0
        Me.SAGAKU.ThousandsSeparator = True
        Me.SAGAKU.Value = 0.0R
        Me.BUMON.Location = New System.Drawing.Point(861, 0)
        Me.BUMON.Name = "BUMON"
        Me.BUMON.Selectable = False
        Me.BUMON.Size = New System.Drawing.Size(0, 22)
        Me.BUMON.TabIndex = 0
        Me.UKIN.Location = New System.Drawing.Point(861, 0)
        Me.UKIN.Name = "UKIN"
        Me.UKIN.Selectable = False
        Me.UKIN.Size = New System.Drawing.Size(0, 22)
        CellStyle_x20.BackColor = System.Drawing.SystemColors.Window
        Border_x20.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x20.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x20.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x20.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle_x20.Border = Border_x20
        CellStyle_x20.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle_x20.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x20.ForeColor = System.Drawing.Color.White
        CellStyle_x20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle_x20.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Normal
        CellStyle_x20.Multiline = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        CellStyle_x20.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle_x20.TextAngle = 0!
        CellStyle_x20.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x20.TextIndent = 0
        CellStyle_x20.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[False]
        Me.UKIN.Style = CellStyle_x20
        Me.UKIN.TabIndex = 0
        Me.chkDelete.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDelete.Location = New System.Drawing.Point(947, 0)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(44, 22)
        CellStyle_x21.BackColor = System.Drawing.SystemColors.Window
        Border_x21.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x21.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x21.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x21.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle_x21.Border = Border_x21
        CellStyle_x21.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle_x21.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x21.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle_x21.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle_x21.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Normal
        CellStyle_x21.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle_x21.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle_x21.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[False]
        Me.chkDelete.Style = CellStyle_x21
        Me.chkDelete.TabIndex = 0
        Me.chkDelete.TabStop = False
        Me.chkDelete.Text = ""
        Me.chkDelete.Value = 0.0R
        Me.GYO.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.GYO.InterceptArrowKeys = False
        Me.GYO.Location = New System.Drawing.Point(0, 0)
        Me.GYO.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.GYO.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.GYO.Name = "GYO"
        Me.GYO.ReadOnly = True
        Me.GYO.Selectable = False
        Me.GYO.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.GYO.ShowSpinButtonInEditState = False
        Me.GYO.Size = New System.Drawing.Size(42, 22)
        CellStyle_x22.BackColor = System.Drawing.SystemColors.Window
        Border_x22.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x22.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x22.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border_x22.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle_x22.Border = Border_x22
        CellStyle_x22.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle_x22.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle_x22.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle_x22.ImeMode = System.Windows.Forms.ImeMode.Disable
        CellStyle_x22.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Normal
        CellStyle_x22.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle_x22.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.GYO.Style = CellStyle_x22
        Me.GYO.TabIndex = 0
        Me.GYO.TabStop = False
        Me.GYO.Value = 0.0R
        Me.ColumnHeaders.AddRange(New GrapeCity.Win.MultiRow.ColumnHeaderSection() {Me.ColumnHeaderSection1})
        Me.DefaultCellStyle = CellStyle_x23
        CellStyle_x24.BackColor = System.Drawing.Color.Transparent
        Me.RowsDefaultCellStyle = CellStyle_x24
        Me.Width = 991
    End Sub
    Friend WithEvents MAKER As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents MAKER_NM As GrapeCity.Win.MultiRow.LabelCell
    Friend WithEvents HINBAN As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents HINBAN_NM As GrapeCity.Win.MultiRow.LabelCell
    Friend WithEvents UKINS As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents NEW_UKINS As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents SAGAKU As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents BUMON As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents UKIN As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents chkDelete As GrapeCity.Win.MultiRow.CheckBoxCell
    Friend WithEvents ColumnHeaderSection1 As GrapeCity.Win.MultiRow.ColumnHeaderSection
    Friend WithEvents Head01 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents Head02 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents Head03 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents Head04 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents Head05 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents Head06 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents Head07 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell8 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell9 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell10 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents GYO As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents ColumnHeaderCell11 As GrapeCity.Win.MultiRow.ColumnHeaderCell

End Class
