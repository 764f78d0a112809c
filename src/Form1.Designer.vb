Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblPartDiameter As System.Windows.Forms.Label
    Friend WithEvents txtPartDiameter As System.Windows.Forms.TextBox
    Friend WithEvents txtSpacing As System.Windows.Forms.TextBox
    Friend WithEvents lblSpacing As System.Windows.Forms.Label
    Friend WithEvents txtAdvance As System.Windows.Forms.TextBox
    Friend WithEvents lblAdvance As System.Windows.Forms.Label
    Friend WithEvents lblNoAcross As System.Windows.Forms.Label
    Friend WithEvents numNoAcross As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDisplayCutToCutWidth As System.Windows.Forms.Label
    Friend WithEvents lblCutToCutWidth As System.Windows.Forms.Label
    Friend WithEvents lblStaggeredStepAcross As System.Windows.Forms.Label
    Friend WithEvents lblDisplayStaggeredStepAcross As System.Windows.Forms.Label
    Friend WithEvents lblStaggeredStepAround As System.Windows.Forms.Label
    Friend WithEvents lblDisplayStaggeredStepAround As System.Windows.Forms.Label
    Friend WithEvents grp50PercentLayout As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents grpAdjustableLayout As System.Windows.Forms.GroupBox
    Friend WithEvents rdbLayout50 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAdjustableLayout As System.Windows.Forms.RadioButton
    Friend WithEvents btnDisplayGraphic As System.Windows.Forms.Button
    Friend WithEvents grpLayoutType As System.Windows.Forms.GroupBox
    Friend WithEvents grpFont As System.Windows.Forms.GroupBox
    Friend WithEvents rdbFnt8 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFnt14 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFnt12 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFnt10 As System.Windows.Forms.RadioButton
    Friend WithEvents grpScale As System.Windows.Forms.GroupBox
    Friend WithEvents rdb2to1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb1to4 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb1to2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb1to1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnSaveImage As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pnlPictureBox As System.Windows.Forms.Panel
    Friend WithEvents txtMaterialWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblMaterialWidth As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblPartDiameter = New System.Windows.Forms.Label
        Me.txtPartDiameter = New System.Windows.Forms.TextBox
        Me.txtSpacing = New System.Windows.Forms.TextBox
        Me.lblSpacing = New System.Windows.Forms.Label
        Me.txtAdvance = New System.Windows.Forms.TextBox
        Me.lblAdvance = New System.Windows.Forms.Label
        Me.lblNoAcross = New System.Windows.Forms.Label
        Me.numNoAcross = New System.Windows.Forms.NumericUpDown
        Me.lblDisplayCutToCutWidth = New System.Windows.Forms.Label
        Me.lblCutToCutWidth = New System.Windows.Forms.Label
        Me.lblStaggeredStepAcross = New System.Windows.Forms.Label
        Me.lblDisplayStaggeredStepAcross = New System.Windows.Forms.Label
        Me.lblStaggeredStepAround = New System.Windows.Forms.Label
        Me.lblDisplayStaggeredStepAround = New System.Windows.Forms.Label
        Me.grp50PercentLayout = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.grpAdjustableLayout = New System.Windows.Forms.GroupBox
        Me.rdbLayout50 = New System.Windows.Forms.RadioButton
        Me.rdbAdjustableLayout = New System.Windows.Forms.RadioButton
        Me.btnDisplayGraphic = New System.Windows.Forms.Button
        Me.grpLayoutType = New System.Windows.Forms.GroupBox
        Me.grpFont = New System.Windows.Forms.GroupBox
        Me.rdbFnt8 = New System.Windows.Forms.RadioButton
        Me.rdbFnt14 = New System.Windows.Forms.RadioButton
        Me.rdbFnt12 = New System.Windows.Forms.RadioButton
        Me.rdbFnt10 = New System.Windows.Forms.RadioButton
        Me.grpScale = New System.Windows.Forms.GroupBox
        Me.rdb2to1 = New System.Windows.Forms.RadioButton
        Me.rdb1to4 = New System.Windows.Forms.RadioButton
        Me.rdb1to2 = New System.Windows.Forms.RadioButton
        Me.rdb1to1 = New System.Windows.Forms.RadioButton
        Me.btnSaveImage = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.pnlPictureBox = New System.Windows.Forms.Panel
        Me.txtMaterialWidth = New System.Windows.Forms.TextBox
        Me.lblMaterialWidth = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.numNoAcross, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp50PercentLayout.SuspendLayout()
        Me.grpLayoutType.SuspendLayout()
        Me.grpFont.SuspendLayout()
        Me.grpScale.SuspendLayout()
        Me.pnlPictureBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPartDiameter
        '
        Me.lblPartDiameter.Location = New System.Drawing.Point(24, 24)
        Me.lblPartDiameter.Name = "lblPartDiameter"
        Me.lblPartDiameter.Size = New System.Drawing.Size(80, 23)
        Me.lblPartDiameter.TabIndex = 0
        Me.lblPartDiameter.Text = "Part Diameter:"
        Me.lblPartDiameter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPartDiameter
        '
        Me.txtPartDiameter.Location = New System.Drawing.Point(112, 24)
        Me.txtPartDiameter.Name = "txtPartDiameter"
        Me.txtPartDiameter.Size = New System.Drawing.Size(56, 20)
        Me.txtPartDiameter.TabIndex = 1
        Me.txtPartDiameter.Text = "1.0"
        '
        'txtSpacing
        '
        Me.txtSpacing.Location = New System.Drawing.Point(104, 64)
        Me.txtSpacing.Name = "txtSpacing"
        Me.txtSpacing.Size = New System.Drawing.Size(40, 20)
        Me.txtSpacing.TabIndex = 3
        Me.txtSpacing.Text = ".15"
        '
        'lblSpacing
        '
        Me.lblSpacing.Location = New System.Drawing.Point(24, 64)
        Me.lblSpacing.Name = "lblSpacing"
        Me.lblSpacing.Size = New System.Drawing.Size(72, 23)
        Me.lblSpacing.TabIndex = 2
        Me.lblSpacing.Text = "OR  Space"
        Me.lblSpacing.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAdvance
        '
        Me.txtAdvance.Location = New System.Drawing.Point(104, 32)
        Me.txtAdvance.Name = "txtAdvance"
        Me.txtAdvance.Size = New System.Drawing.Size(56, 20)
        Me.txtAdvance.TabIndex = 5
        Me.txtAdvance.Text = "1.15"
        '
        'lblAdvance
        '
        Me.lblAdvance.Location = New System.Drawing.Point(40, 32)
        Me.lblAdvance.Name = "lblAdvance"
        Me.lblAdvance.Size = New System.Drawing.Size(56, 23)
        Me.lblAdvance.TabIndex = 4
        Me.lblAdvance.Text = "Advance:"
        Me.lblAdvance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNoAcross
        '
        Me.lblNoAcross.Location = New System.Drawing.Point(8, 96)
        Me.lblNoAcross.Name = "lblNoAcross"
        Me.lblNoAcross.Size = New System.Drawing.Size(88, 23)
        Me.lblNoAcross.TabIndex = 6
        Me.lblNoAcross.Text = "Number Across:"
        Me.lblNoAcross.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numNoAcross
        '
        Me.numNoAcross.Location = New System.Drawing.Point(104, 96)
        Me.numNoAcross.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numNoAcross.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numNoAcross.Name = "numNoAcross"
        Me.numNoAcross.Size = New System.Drawing.Size(40, 20)
        Me.numNoAcross.TabIndex = 7
        Me.numNoAcross.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numNoAcross.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblDisplayCutToCutWidth
        '
        Me.lblDisplayCutToCutWidth.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisplayCutToCutWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisplayCutToCutWidth.Location = New System.Drawing.Point(312, 96)
        Me.lblDisplayCutToCutWidth.Name = "lblDisplayCutToCutWidth"
        Me.lblDisplayCutToCutWidth.Size = New System.Drawing.Size(64, 23)
        Me.lblDisplayCutToCutWidth.TabIndex = 8
        Me.lblDisplayCutToCutWidth.Text = "2.991858"
        Me.lblDisplayCutToCutWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCutToCutWidth
        '
        Me.lblCutToCutWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCutToCutWidth.Location = New System.Drawing.Point(200, 96)
        Me.lblCutToCutWidth.Name = "lblCutToCutWidth"
        Me.lblCutToCutWidth.TabIndex = 9
        Me.lblCutToCutWidth.Text = "Max. Cut Width:"
        Me.lblCutToCutWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStaggeredStepAcross
        '
        Me.lblStaggeredStepAcross.Location = New System.Drawing.Point(176, 32)
        Me.lblStaggeredStepAcross.Name = "lblStaggeredStepAcross"
        Me.lblStaggeredStepAcross.Size = New System.Drawing.Size(128, 23)
        Me.lblStaggeredStepAcross.TabIndex = 11
        Me.lblStaggeredStepAcross.Text = "Nested Step Across:"
        Me.lblStaggeredStepAcross.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDisplayStaggeredStepAcross
        '
        Me.lblDisplayStaggeredStepAcross.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisplayStaggeredStepAcross.Location = New System.Drawing.Point(312, 32)
        Me.lblDisplayStaggeredStepAcross.Name = "lblDisplayStaggeredStepAcross"
        Me.lblDisplayStaggeredStepAcross.Size = New System.Drawing.Size(64, 23)
        Me.lblDisplayStaggeredStepAcross.TabIndex = 10
        Me.lblDisplayStaggeredStepAcross.Text = ".99592952"
        Me.lblDisplayStaggeredStepAcross.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStaggeredStepAround
        '
        Me.lblStaggeredStepAround.Location = New System.Drawing.Point(176, 64)
        Me.lblStaggeredStepAround.Name = "lblStaggeredStepAround"
        Me.lblStaggeredStepAround.Size = New System.Drawing.Size(128, 23)
        Me.lblStaggeredStepAround.TabIndex = 16
        Me.lblStaggeredStepAround.Text = "Nested Step Around:"
        Me.lblStaggeredStepAround.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDisplayStaggeredStepAround
        '
        Me.lblDisplayStaggeredStepAround.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisplayStaggeredStepAround.Location = New System.Drawing.Point(312, 64)
        Me.lblDisplayStaggeredStepAround.Name = "lblDisplayStaggeredStepAround"
        Me.lblDisplayStaggeredStepAround.Size = New System.Drawing.Size(64, 23)
        Me.lblDisplayStaggeredStepAround.TabIndex = 15
        Me.lblDisplayStaggeredStepAround.Text = ".575"
        Me.lblDisplayStaggeredStepAround.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grp50PercentLayout
        '
        Me.grp50PercentLayout.Controls.Add(Me.txtAdvance)
        Me.grp50PercentLayout.Controls.Add(Me.lblAdvance)
        Me.grp50PercentLayout.Controls.Add(Me.lblNoAcross)
        Me.grp50PercentLayout.Controls.Add(Me.numNoAcross)
        Me.grp50PercentLayout.Controls.Add(Me.lblDisplayCutToCutWidth)
        Me.grp50PercentLayout.Controls.Add(Me.lblCutToCutWidth)
        Me.grp50PercentLayout.Controls.Add(Me.lblStaggeredStepAcross)
        Me.grp50PercentLayout.Controls.Add(Me.lblDisplayStaggeredStepAcross)
        Me.grp50PercentLayout.Controls.Add(Me.lblStaggeredStepAround)
        Me.grp50PercentLayout.Controls.Add(Me.lblDisplayStaggeredStepAround)
        Me.grp50PercentLayout.Controls.Add(Me.txtSpacing)
        Me.grp50PercentLayout.Controls.Add(Me.lblSpacing)
        Me.grp50PercentLayout.Location = New System.Drawing.Point(184, 8)
        Me.grp50PercentLayout.Name = "grp50PercentLayout"
        Me.grp50PercentLayout.Size = New System.Drawing.Size(392, 136)
        Me.grp50PercentLayout.TabIndex = 20
        Me.grp50PercentLayout.TabStop = False
        Me.grp50PercentLayout.Text = "50% Nested Layout"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(40, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(576, 216)
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        '
        'grpAdjustableLayout
        '
        Me.grpAdjustableLayout.Location = New System.Drawing.Point(944, 224)
        Me.grpAdjustableLayout.Name = "grpAdjustableLayout"
        Me.grpAdjustableLayout.Size = New System.Drawing.Size(32, 328)
        Me.grpAdjustableLayout.TabIndex = 26
        Me.grpAdjustableLayout.TabStop = False
        Me.grpAdjustableLayout.Text = "Adjustable Nested Layout"
        '
        'rdbLayout50
        '
        Me.rdbLayout50.Checked = True
        Me.rdbLayout50.Location = New System.Drawing.Point(24, 16)
        Me.rdbLayout50.Name = "rdbLayout50"
        Me.rdbLayout50.TabIndex = 27
        Me.rdbLayout50.TabStop = True
        Me.rdbLayout50.Text = "50% Layout"
        '
        'rdbAdjustableLayout
        '
        Me.rdbAdjustableLayout.Location = New System.Drawing.Point(24, 40)
        Me.rdbAdjustableLayout.Name = "rdbAdjustableLayout"
        Me.rdbAdjustableLayout.Size = New System.Drawing.Size(120, 24)
        Me.rdbAdjustableLayout.TabIndex = 28
        Me.rdbAdjustableLayout.Text = "Adjustable Layout"
        '
        'btnDisplayGraphic
        '
        Me.btnDisplayGraphic.Location = New System.Drawing.Point(32, 72)
        Me.btnDisplayGraphic.Name = "btnDisplayGraphic"
        Me.btnDisplayGraphic.Size = New System.Drawing.Size(96, 24)
        Me.btnDisplayGraphic.TabIndex = 29
        Me.btnDisplayGraphic.Text = "Display Graphic"
        '
        'grpLayoutType
        '
        Me.grpLayoutType.Controls.Add(Me.grpFont)
        Me.grpLayoutType.Controls.Add(Me.grpScale)
        Me.grpLayoutType.Controls.Add(Me.rdbLayout50)
        Me.grpLayoutType.Controls.Add(Me.rdbAdjustableLayout)
        Me.grpLayoutType.Controls.Add(Me.btnDisplayGraphic)
        Me.grpLayoutType.Controls.Add(Me.btnSaveImage)
        Me.grpLayoutType.Location = New System.Drawing.Point(600, 8)
        Me.grpLayoutType.Name = "grpLayoutType"
        Me.grpLayoutType.Size = New System.Drawing.Size(392, 152)
        Me.grpLayoutType.TabIndex = 30
        Me.grpLayoutType.TabStop = False
        '
        'grpFont
        '
        Me.grpFont.Controls.Add(Me.rdbFnt8)
        Me.grpFont.Controls.Add(Me.rdbFnt14)
        Me.grpFont.Controls.Add(Me.rdbFnt12)
        Me.grpFont.Controls.Add(Me.rdbFnt10)
        Me.grpFont.Location = New System.Drawing.Point(272, 16)
        Me.grpFont.Name = "grpFont"
        Me.grpFont.Size = New System.Drawing.Size(104, 128)
        Me.grpFont.TabIndex = 31
        Me.grpFont.TabStop = False
        Me.grpFont.Text = "Font Size"
        '
        'rdbFnt8
        '
        Me.rdbFnt8.Location = New System.Drawing.Point(16, 24)
        Me.rdbFnt8.Name = "rdbFnt8"
        Me.rdbFnt8.Size = New System.Drawing.Size(64, 24)
        Me.rdbFnt8.TabIndex = 3
        Me.rdbFnt8.Text = "Font 8"
        '
        'rdbFnt14
        '
        Me.rdbFnt14.Location = New System.Drawing.Point(16, 96)
        Me.rdbFnt14.Name = "rdbFnt14"
        Me.rdbFnt14.Size = New System.Drawing.Size(64, 24)
        Me.rdbFnt14.TabIndex = 2
        Me.rdbFnt14.Text = "Font 14"
        '
        'rdbFnt12
        '
        Me.rdbFnt12.Location = New System.Drawing.Point(16, 72)
        Me.rdbFnt12.Name = "rdbFnt12"
        Me.rdbFnt12.Size = New System.Drawing.Size(64, 24)
        Me.rdbFnt12.TabIndex = 1
        Me.rdbFnt12.Text = "Font 12"
        '
        'rdbFnt10
        '
        Me.rdbFnt10.Checked = True
        Me.rdbFnt10.Location = New System.Drawing.Point(16, 48)
        Me.rdbFnt10.Name = "rdbFnt10"
        Me.rdbFnt10.Size = New System.Drawing.Size(64, 24)
        Me.rdbFnt10.TabIndex = 0
        Me.rdbFnt10.TabStop = True
        Me.rdbFnt10.Text = "Font 10"
        '
        'grpScale
        '
        Me.grpScale.Controls.Add(Me.rdb2to1)
        Me.grpScale.Controls.Add(Me.rdb1to4)
        Me.grpScale.Controls.Add(Me.rdb1to2)
        Me.grpScale.Controls.Add(Me.rdb1to1)
        Me.grpScale.Location = New System.Drawing.Point(152, 16)
        Me.grpScale.Name = "grpScale"
        Me.grpScale.Size = New System.Drawing.Size(104, 128)
        Me.grpScale.TabIndex = 30
        Me.grpScale.TabStop = False
        Me.grpScale.Text = "Drawing Scale"
        '
        'rdb2to1
        '
        Me.rdb2to1.Location = New System.Drawing.Point(16, 24)
        Me.rdb2to1.Name = "rdb2to1"
        Me.rdb2to1.Size = New System.Drawing.Size(48, 24)
        Me.rdb2to1.TabIndex = 33
        Me.rdb2to1.Text = "2 : 1"
        '
        'rdb1to4
        '
        Me.rdb1to4.Location = New System.Drawing.Point(16, 96)
        Me.rdb1to4.Name = "rdb1to4"
        Me.rdb1to4.Size = New System.Drawing.Size(48, 24)
        Me.rdb1to4.TabIndex = 32
        Me.rdb1to4.Text = "1 : 4"
        '
        'rdb1to2
        '
        Me.rdb1to2.Location = New System.Drawing.Point(16, 72)
        Me.rdb1to2.Name = "rdb1to2"
        Me.rdb1to2.Size = New System.Drawing.Size(48, 24)
        Me.rdb1to2.TabIndex = 31
        Me.rdb1to2.Text = "1 : 2"
        '
        'rdb1to1
        '
        Me.rdb1to1.Checked = True
        Me.rdb1to1.Location = New System.Drawing.Point(16, 48)
        Me.rdb1to1.Name = "rdb1to1"
        Me.rdb1to1.Size = New System.Drawing.Size(48, 24)
        Me.rdb1to1.TabIndex = 30
        Me.rdb1to1.TabStop = True
        Me.rdb1to1.Text = "1 : 1"
        '
        'btnSaveImage
        '
        Me.btnSaveImage.Location = New System.Drawing.Point(32, 112)
        Me.btnSaveImage.Name = "btnSaveImage"
        Me.btnSaveImage.Size = New System.Drawing.Size(96, 24)
        Me.btnSaveImage.TabIndex = 31
        Me.btnSaveImage.Text = "Save Image"
        '
        'pnlPictureBox
        '
        Me.pnlPictureBox.AutoScroll = True
        Me.pnlPictureBox.Controls.Add(Me.PictureBox1)
        Me.pnlPictureBox.Location = New System.Drawing.Point(32, 168)
        Me.pnlPictureBox.Name = "pnlPictureBox"
        Me.pnlPictureBox.Size = New System.Drawing.Size(824, 496)
        Me.pnlPictureBox.TabIndex = 32
        '
        'txtMaterialWidth
        '
        Me.txtMaterialWidth.Location = New System.Drawing.Point(112, 64)
        Me.txtMaterialWidth.Name = "txtMaterialWidth"
        Me.txtMaterialWidth.Size = New System.Drawing.Size(56, 20)
        Me.txtMaterialWidth.TabIndex = 33
        Me.txtMaterialWidth.Text = "4.0"
        '
        'lblMaterialWidth
        '
        Me.lblMaterialWidth.Location = New System.Drawing.Point(24, 64)
        Me.lblMaterialWidth.Name = "lblMaterialWidth"
        Me.lblMaterialWidth.Size = New System.Drawing.Size(80, 23)
        Me.lblMaterialWidth.TabIndex = 34
        Me.lblMaterialWidth.Text = "Material Width:"
        Me.lblMaterialWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(72, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Label1"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1098, 680)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblMaterialWidth)
        Me.Controls.Add(Me.txtMaterialWidth)
        Me.Controls.Add(Me.pnlPictureBox)
        Me.Controls.Add(Me.grpLayoutType)
        Me.Controls.Add(Me.grpAdjustableLayout)
        Me.Controls.Add(Me.grp50PercentLayout)
        Me.Controls.Add(Me.txtPartDiameter)
        Me.Controls.Add(Me.lblPartDiameter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Nested Part Layout"
        CType(Me.numNoAcross, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp50PercentLayout.ResumeLayout(False)
        Me.grpLayoutType.ResumeLayout(False)
        Me.grpFont.ResumeLayout(False)
        Me.grpScale.ResumeLayout(False)
        Me.pnlPictureBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
