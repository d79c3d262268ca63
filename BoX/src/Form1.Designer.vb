Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            RB.Dispose()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PulsCreate As System.Windows.Forms.Button
    Friend WithEvents PulsVisible As System.Windows.Forms.Button
    Friend WithEvents PulsMeasure As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CKDashDotDot As System.Windows.Forms.RadioButton
    Friend WithEvents CKDashDot As System.Windows.Forms.RadioButton
    Friend WithEvents CKDot As System.Windows.Forms.RadioButton
    Friend WithEvents CKDash As System.Windows.Forms.RadioButton
    Friend WithEvents CkLine As System.Windows.Forms.RadioButton
    Friend WithEvents LBUrl As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PulsCreate = New System.Windows.Forms.Button
        Me.PulsVisible = New System.Windows.Forms.Button
        Me.PulsMeasure = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CKDashDotDot = New System.Windows.Forms.RadioButton
        Me.CKDashDot = New System.Windows.Forms.RadioButton
        Me.CKDot = New System.Windows.Forms.RadioButton
        Me.CKDash = New System.Windows.Forms.RadioButton
        Me.CkLine = New System.Windows.Forms.RadioButton
        Me.LBUrl = New System.Windows.Forms.LinkLabel
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(4, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(696, 656)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PulsCreate
        '
        Me.PulsCreate.Location = New System.Drawing.Point(758, 18)
        Me.PulsCreate.Name = "PulsCreate"
        Me.PulsCreate.Size = New System.Drawing.Size(64, 20)
        Me.PulsCreate.TabIndex = 1
        Me.PulsCreate.Text = "Create"
        '
        'PulsVisible
        '
        Me.PulsVisible.Enabled = False
        Me.PulsVisible.Location = New System.Drawing.Point(758, 56)
        Me.PulsVisible.Name = "PulsVisible"
        Me.PulsVisible.Size = New System.Drawing.Size(64, 20)
        Me.PulsVisible.TabIndex = 2
        Me.PulsVisible.Text = "Hide"
        '
        'PulsMeasure
        '
        Me.PulsMeasure.Enabled = False
        Me.PulsMeasure.Location = New System.Drawing.Point(758, 94)
        Me.PulsMeasure.Name = "PulsMeasure"
        Me.PulsMeasure.Size = New System.Drawing.Size(64, 20)
        Me.PulsMeasure.TabIndex = 3
        Me.PulsMeasure.Text = "Measure"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.CKDashDotDot)
        Me.GroupBox1.Controls.Add(Me.CKDashDot)
        Me.GroupBox1.Controls.Add(Me.CKDot)
        Me.GroupBox1.Controls.Add(Me.CKDash)
        Me.GroupBox1.Controls.Add(Me.CkLine)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(730, 132)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(116, 134)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Line Style"
        '
        'CKDashDotDot
        '
        Me.CKDashDotDot.BackColor = System.Drawing.Color.White
        Me.CKDashDotDot.Location = New System.Drawing.Point(16, 110)
        Me.CKDashDotDot.Name = "CKDashDotDot"
        Me.CKDashDotDot.Size = New System.Drawing.Size(90, 18)
        Me.CKDashDotDot.TabIndex = 13
        Me.CKDashDotDot.Text = "DashDotDot"
        '
        'CKDashDot
        '
        Me.CKDashDot.BackColor = System.Drawing.Color.White
        Me.CKDashDot.Location = New System.Drawing.Point(16, 88)
        Me.CKDashDot.Name = "CKDashDot"
        Me.CKDashDot.Size = New System.Drawing.Size(90, 18)
        Me.CKDashDot.TabIndex = 12
        Me.CKDashDot.Text = "DashDot"
        '
        'CKDot
        '
        Me.CKDot.BackColor = System.Drawing.Color.White
        Me.CKDot.Checked = True
        Me.CKDot.Location = New System.Drawing.Point(16, 66)
        Me.CKDot.Name = "CKDot"
        Me.CKDot.Size = New System.Drawing.Size(90, 18)
        Me.CKDot.TabIndex = 11
        Me.CKDot.TabStop = True
        Me.CKDot.Text = "Dot"
        '
        'CKDash
        '
        Me.CKDash.BackColor = System.Drawing.Color.White
        Me.CKDash.Location = New System.Drawing.Point(16, 44)
        Me.CKDash.Name = "CKDash"
        Me.CKDash.Size = New System.Drawing.Size(90, 18)
        Me.CKDash.TabIndex = 10
        Me.CKDash.Text = "Dash"
        '
        'CkLine
        '
        Me.CkLine.BackColor = System.Drawing.Color.White
        Me.CkLine.Location = New System.Drawing.Point(16, 22)
        Me.CkLine.Name = "CkLine"
        Me.CkLine.Size = New System.Drawing.Size(90, 18)
        Me.CkLine.TabIndex = 9
        Me.CkLine.Text = "Line"
        '
        'LBUrl
        '
        Me.LBUrl.BackColor = System.Drawing.Color.White
        Me.LBUrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBUrl.Location = New System.Drawing.Point(738, 288)
        Me.LBUrl.Name = "LBUrl"
        Me.LBUrl.Size = New System.Drawing.Size(102, 60)
        Me.LBUrl.TabIndex = 10
        Me.LBUrl.TabStop = True
        Me.LBUrl.Text = "Ixridex Soft Home"
        Me.LBUrl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(860, 672)
        Me.Controls.Add(Me.LBUrl)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PulsMeasure)
        Me.Controls.Add(Me.PulsVisible)
        Me.Controls.Add(Me.PulsCreate)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
