Namespace LorraTra
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintOneLabel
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
    Friend WithEvents cmdPrintIt As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numLabel As System.Windows.Forms.NumericUpDown

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrintOneLabel))
        Me.cmdPrintIt = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.numLabel = New System.Windows.Forms.NumericUpDown
        CType(Me.numLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPrintIt
        '
        Me.cmdPrintIt.AccessibleDescription = resources.GetString("cmdPrintIt.AccessibleDescription")
        Me.cmdPrintIt.AccessibleName = resources.GetString("cmdPrintIt.AccessibleName")
        Me.cmdPrintIt.Anchor = CType(resources.GetObject("cmdPrintIt.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdPrintIt.BackgroundImage = CType(resources.GetObject("cmdPrintIt.BackgroundImage"), System.Drawing.Image)
        Me.cmdPrintIt.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdPrintIt.Dock = CType(resources.GetObject("cmdPrintIt.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdPrintIt.Enabled = CType(resources.GetObject("cmdPrintIt.Enabled"), Boolean)
        Me.cmdPrintIt.FlatStyle = CType(resources.GetObject("cmdPrintIt.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdPrintIt.Font = CType(resources.GetObject("cmdPrintIt.Font"), System.Drawing.Font)
        Me.cmdPrintIt.Image = CType(resources.GetObject("cmdPrintIt.Image"), System.Drawing.Image)
        Me.cmdPrintIt.ImageAlign = CType(resources.GetObject("cmdPrintIt.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdPrintIt.ImageIndex = CType(resources.GetObject("cmdPrintIt.ImageIndex"), Integer)
        Me.cmdPrintIt.ImeMode = CType(resources.GetObject("cmdPrintIt.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdPrintIt.Location = CType(resources.GetObject("cmdPrintIt.Location"), System.Drawing.Point)
        Me.cmdPrintIt.Name = "cmdPrintIt"
        Me.cmdPrintIt.RightToLeft = CType(resources.GetObject("cmdPrintIt.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdPrintIt.Size = CType(resources.GetObject("cmdPrintIt.Size"), System.Drawing.Size)
        Me.cmdPrintIt.TabIndex = CType(resources.GetObject("cmdPrintIt.TabIndex"), Integer)
        Me.cmdPrintIt.Text = resources.GetString("cmdPrintIt.Text")
        Me.cmdPrintIt.TextAlign = CType(resources.GetObject("cmdPrintIt.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdPrintIt.Visible = CType(resources.GetObject("cmdPrintIt.Visible"), Boolean)
        '
        'cmdClose
        '
        Me.cmdClose.AccessibleDescription = resources.GetString("cmdClose.AccessibleDescription")
        Me.cmdClose.AccessibleName = resources.GetString("cmdClose.AccessibleName")
        Me.cmdClose.Anchor = CType(resources.GetObject("cmdClose.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackgroundImage = CType(resources.GetObject("cmdClose.BackgroundImage"), System.Drawing.Image)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Dock = CType(resources.GetObject("cmdClose.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdClose.Enabled = CType(resources.GetObject("cmdClose.Enabled"), Boolean)
        Me.cmdClose.FlatStyle = CType(resources.GetObject("cmdClose.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdClose.Font = CType(resources.GetObject("cmdClose.Font"), System.Drawing.Font)
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = CType(resources.GetObject("cmdClose.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdClose.ImageIndex = CType(resources.GetObject("cmdClose.ImageIndex"), Integer)
        Me.cmdClose.ImeMode = CType(resources.GetObject("cmdClose.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdClose.Location = CType(resources.GetObject("cmdClose.Location"), System.Drawing.Point)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = CType(resources.GetObject("cmdClose.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdClose.Size = CType(resources.GetObject("cmdClose.Size"), System.Drawing.Size)
        Me.cmdClose.TabIndex = CType(resources.GetObject("cmdClose.TabIndex"), Integer)
        Me.cmdClose.Text = resources.GetString("cmdClose.Text")
        Me.cmdClose.TextAlign = CType(resources.GetObject("cmdClose.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdClose.Visible = CType(resources.GetObject("cmdClose.Visible"), Boolean)
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = resources.GetString("Label1.AccessibleDescription")
        Me.Label1.AccessibleName = resources.GetString("Label1.AccessibleName")
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.Dock = CType(resources.GetObject("Label1.Dock"), System.Windows.Forms.DockStyle)
        Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
        Me.Label1.Font = CType(resources.GetObject("Label1.Font"), System.Drawing.Font)
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = CType(resources.GetObject("Label1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label1.ImageIndex = CType(resources.GetObject("Label1.ImageIndex"), Integer)
        Me.Label1.ImeMode = CType(resources.GetObject("Label1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = CType(resources.GetObject("Label1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
        Me.Label1.TabIndex = CType(resources.GetObject("Label1.TabIndex"), Integer)
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = CType(resources.GetObject("Label1.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label1.Visible = CType(resources.GetObject("Label1.Visible"), Boolean)
        '
        'numLabel
        '
        Me.numLabel.AccessibleDescription = resources.GetString("numLabel.AccessibleDescription")
        Me.numLabel.AccessibleName = resources.GetString("numLabel.AccessibleName")
        Me.numLabel.Anchor = CType(resources.GetObject("numLabel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.numLabel.Dock = CType(resources.GetObject("numLabel.Dock"), System.Windows.Forms.DockStyle)
        Me.numLabel.Enabled = CType(resources.GetObject("numLabel.Enabled"), Boolean)
        Me.numLabel.Font = CType(resources.GetObject("numLabel.Font"), System.Drawing.Font)
        Me.numLabel.ImeMode = CType(resources.GetObject("numLabel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.numLabel.Location = CType(resources.GetObject("numLabel.Location"), System.Drawing.Point)
        Me.numLabel.Maximum = New Decimal(New Integer() {16000, 0, 0, 0})
        Me.numLabel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numLabel.Name = "numLabel"
        Me.numLabel.RightToLeft = CType(resources.GetObject("numLabel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.numLabel.Size = CType(resources.GetObject("numLabel.Size"), System.Drawing.Size)
        Me.numLabel.TabIndex = CType(resources.GetObject("numLabel.TabIndex"), Integer)
        Me.numLabel.TextAlign = CType(resources.GetObject("numLabel.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.numLabel.ThousandsSeparator = CType(resources.GetObject("numLabel.ThousandsSeparator"), Boolean)
        Me.numLabel.UpDownAlign = CType(resources.GetObject("numLabel.UpDownAlign"), System.Windows.Forms.LeftRightAlignment)
        Me.numLabel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numLabel.Visible = CType(resources.GetObject("numLabel.Visible"), Boolean)
        '
        'frmPrintOneLabel
        '
        Me.AcceptButton = Me.cmdPrintIt
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.numLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdPrintIt)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmPrintOneLabel"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        CType(Me.numLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
