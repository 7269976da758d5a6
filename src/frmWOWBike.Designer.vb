<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWOWBike
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWOWBike))
        Me.lblsprache = New System.Windows.Forms.Label()
        Me.pcbit = New System.Windows.Forms.PictureBox()
        Me.pcbfr = New System.Windows.Forms.PictureBox()
        Me.pcbuk = New System.Windows.Forms.PictureBox()
        Me.pcbde = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblWinVersion = New System.Windows.Forms.Label()
        Me.txtsprachanzeige = New System.Windows.Forms.TextBox()
        Me.btnbeenden = New System.Windows.Forms.Button()
        Me.btninstall = New System.Windows.Forms.Button()
        Me.pcbpl = New System.Windows.Forms.PictureBox()
        Me.pcbnl = New System.Windows.Forms.PictureBox()
        CType(Me.pcbit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcbfr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcbuk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcbde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcbpl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcbnl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblsprache
        '
        Me.lblsprache.AutoSize = True
        Me.lblsprache.Location = New System.Drawing.Point(55, 156)
        Me.lblsprache.Name = "lblsprache"
        Me.lblsprache.Size = New System.Drawing.Size(114, 13)
        Me.lblsprache.TabIndex = 15
        Me.lblsprache.Text = "Select your Language:"
        '
        'pcbit
        '
        Me.pcbit.Image = CType(resources.GetObject("pcbit.Image"), System.Drawing.Image)
        Me.pcbit.Location = New System.Drawing.Point(118, 175)
        Me.pcbit.Name = "pcbit"
        Me.pcbit.Size = New System.Drawing.Size(32, 32)
        Me.pcbit.TabIndex = 14
        Me.pcbit.TabStop = False
        '
        'pcbfr
        '
        Me.pcbfr.Image = CType(resources.GetObject("pcbfr.Image"), System.Drawing.Image)
        Me.pcbfr.Location = New System.Drawing.Point(80, 175)
        Me.pcbfr.Name = "pcbfr"
        Me.pcbfr.Size = New System.Drawing.Size(32, 32)
        Me.pcbfr.TabIndex = 13
        Me.pcbfr.TabStop = False
        '
        'pcbuk
        '
        Me.pcbuk.Image = CType(resources.GetObject("pcbuk.Image"), System.Drawing.Image)
        Me.pcbuk.Location = New System.Drawing.Point(42, 175)
        Me.pcbuk.Name = "pcbuk"
        Me.pcbuk.Size = New System.Drawing.Size(32, 32)
        Me.pcbuk.TabIndex = 12
        Me.pcbuk.TabStop = False
        '
        'pcbde
        '
        Me.pcbde.Image = CType(resources.GetObject("pcbde.Image"), System.Drawing.Image)
        Me.pcbde.Location = New System.Drawing.Point(4, 175)
        Me.pcbde.Name = "pcbde"
        Me.pcbde.Size = New System.Drawing.Size(32, 32)
        Me.pcbde.TabIndex = 11
        Me.pcbde.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(44, 44)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(134, 92)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'lblWinVersion
        '
        Me.lblWinVersion.AutoSize = True
        Me.lblWinVersion.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblWinVersion.Location = New System.Drawing.Point(8, 12)
        Me.lblWinVersion.Name = "lblWinVersion"
        Me.lblWinVersion.Size = New System.Drawing.Size(16, 13)
        Me.lblWinVersion.TabIndex = 9
        Me.lblWinVersion.Text = "..."
        '
        'txtsprachanzeige
        '
        Me.txtsprachanzeige.BackColor = System.Drawing.Color.White
        Me.txtsprachanzeige.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtsprachanzeige.Location = New System.Drawing.Point(46, 213)
        Me.txtsprachanzeige.Name = "txtsprachanzeige"
        Me.txtsprachanzeige.ReadOnly = True
        Me.txtsprachanzeige.Size = New System.Drawing.Size(134, 13)
        Me.txtsprachanzeige.TabIndex = 18
        Me.txtsprachanzeige.TabStop = False
        Me.txtsprachanzeige.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnbeenden
        '
        Me.btnbeenden.Location = New System.Drawing.Point(46, 247)
        Me.btnbeenden.Name = "btnbeenden"
        Me.btnbeenden.Size = New System.Drawing.Size(134, 34)
        Me.btnbeenden.TabIndex = 17
        Me.btnbeenden.Text = "&Finish"
        Me.btnbeenden.UseVisualStyleBackColor = True
        Me.btnbeenden.Visible = False
        '
        'btninstall
        '
        Me.btninstall.Enabled = False
        Me.btninstall.Location = New System.Drawing.Point(46, 248)
        Me.btninstall.Name = "btninstall"
        Me.btninstall.Size = New System.Drawing.Size(134, 34)
        Me.btninstall.TabIndex = 16
        Me.btninstall.Text = "&Install"
        Me.btninstall.UseVisualStyleBackColor = True
        '
        'pcbpl
        '
        Me.pcbpl.Image = CType(resources.GetObject("pcbpl.Image"), System.Drawing.Image)
        Me.pcbpl.Location = New System.Drawing.Point(193, 175)
        Me.pcbpl.Name = "pcbpl"
        Me.pcbpl.Size = New System.Drawing.Size(32, 32)
        Me.pcbpl.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pcbpl.TabIndex = 20
        Me.pcbpl.TabStop = False
        '
        'pcbnl
        '
        Me.pcbnl.Image = CType(resources.GetObject("pcbnl.Image"), System.Drawing.Image)
        Me.pcbnl.Location = New System.Drawing.Point(155, 175)
        Me.pcbnl.Name = "pcbnl"
        Me.pcbnl.Size = New System.Drawing.Size(32, 32)
        Me.pcbnl.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pcbnl.TabIndex = 19
        Me.pcbnl.TabStop = False
        '
        'frmWOWBike
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(227, 304)
        Me.Controls.Add(Me.pcbpl)
        Me.Controls.Add(Me.pcbnl)
        Me.Controls.Add(Me.txtsprachanzeige)
        Me.Controls.Add(Me.btnbeenden)
        Me.Controls.Add(Me.btninstall)
        Me.Controls.Add(Me.lblsprache)
        Me.Controls.Add(Me.pcbit)
        Me.Controls.Add(Me.pcbfr)
        Me.Controls.Add(Me.pcbuk)
        Me.Controls.Add(Me.pcbde)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblWinVersion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWOWBike"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WOW! - iQ4Bike"
        CType(Me.pcbit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcbfr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcbuk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcbde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcbpl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcbnl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblsprache As System.Windows.Forms.Label
    Friend WithEvents pcbit As System.Windows.Forms.PictureBox
    Friend WithEvents pcbfr As System.Windows.Forms.PictureBox
    Friend WithEvents pcbuk As System.Windows.Forms.PictureBox
    Friend WithEvents pcbde As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblWinVersion As System.Windows.Forms.Label
    Friend WithEvents txtsprachanzeige As System.Windows.Forms.TextBox
    Friend WithEvents btnbeenden As System.Windows.Forms.Button
    Friend WithEvents btninstall As System.Windows.Forms.Button
    Friend WithEvents pcbpl As System.Windows.Forms.PictureBox
    Friend WithEvents pcbnl As System.Windows.Forms.PictureBox

End Class
