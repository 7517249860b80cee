Namespace LorraTra
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReference
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdSetRef As System.Windows.Forms.Button
    Friend WithEvents cmdDefineRef As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents panRef1 As System.Windows.Forms.Panel
    Friend WithEvents domLambda As System.Windows.Forms.DomainUpDown
    Friend WithEvents txtReading As System.Windows.Forms.TextBox
    Friend WithEvents txtRef As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReference))
        Me.cmdSetRef = New System.Windows.Forms.Button
        Me.cmdDefineRef = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.panRef1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtRef = New System.Windows.Forms.TextBox
        Me.txtReading = New System.Windows.Forms.TextBox
        Me.domLambda = New System.Windows.Forms.DomainUpDown
        Me.panRef1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSetRef
        '
        Me.cmdSetRef.AccessibleDescription = resources.GetString("cmdSetRef.AccessibleDescription")
        Me.cmdSetRef.AccessibleName = resources.GetString("cmdSetRef.AccessibleName")
        Me.cmdSetRef.Anchor = CType(resources.GetObject("cmdSetRef.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdSetRef.BackgroundImage = CType(resources.GetObject("cmdSetRef.BackgroundImage"), System.Drawing.Image)
        Me.cmdSetRef.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdSetRef.Dock = CType(resources.GetObject("cmdSetRef.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdSetRef.Enabled = CType(resources.GetObject("cmdSetRef.Enabled"), Boolean)
        Me.cmdSetRef.FlatStyle = CType(resources.GetObject("cmdSetRef.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdSetRef.Font = CType(resources.GetObject("cmdSetRef.Font"), System.Drawing.Font)
        Me.cmdSetRef.Image = CType(resources.GetObject("cmdSetRef.Image"), System.Drawing.Image)
        Me.cmdSetRef.ImageAlign = CType(resources.GetObject("cmdSetRef.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdSetRef.ImageIndex = CType(resources.GetObject("cmdSetRef.ImageIndex"), Integer)
        Me.cmdSetRef.ImeMode = CType(resources.GetObject("cmdSetRef.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdSetRef.Location = CType(resources.GetObject("cmdSetRef.Location"), System.Drawing.Point)
        Me.cmdSetRef.Name = "cmdSetRef"
        Me.cmdSetRef.RightToLeft = CType(resources.GetObject("cmdSetRef.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdSetRef.Size = CType(resources.GetObject("cmdSetRef.Size"), System.Drawing.Size)
        Me.cmdSetRef.TabIndex = CType(resources.GetObject("cmdSetRef.TabIndex"), Integer)
        Me.cmdSetRef.Text = resources.GetString("cmdSetRef.Text")
        Me.cmdSetRef.TextAlign = CType(resources.GetObject("cmdSetRef.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdSetRef.Visible = CType(resources.GetObject("cmdSetRef.Visible"), Boolean)
        '
        'cmdDefineRef
        '
        Me.cmdDefineRef.AccessibleDescription = resources.GetString("cmdDefineRef.AccessibleDescription")
        Me.cmdDefineRef.AccessibleName = resources.GetString("cmdDefineRef.AccessibleName")
        Me.cmdDefineRef.Anchor = CType(resources.GetObject("cmdDefineRef.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdDefineRef.BackgroundImage = CType(resources.GetObject("cmdDefineRef.BackgroundImage"), System.Drawing.Image)
        Me.cmdDefineRef.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdDefineRef.Dock = CType(resources.GetObject("cmdDefineRef.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdDefineRef.Enabled = CType(resources.GetObject("cmdDefineRef.Enabled"), Boolean)
        Me.cmdDefineRef.FlatStyle = CType(resources.GetObject("cmdDefineRef.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdDefineRef.Font = CType(resources.GetObject("cmdDefineRef.Font"), System.Drawing.Font)
        Me.cmdDefineRef.Image = CType(resources.GetObject("cmdDefineRef.Image"), System.Drawing.Image)
        Me.cmdDefineRef.ImageAlign = CType(resources.GetObject("cmdDefineRef.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdDefineRef.ImageIndex = CType(resources.GetObject("cmdDefineRef.ImageIndex"), Integer)
        Me.cmdDefineRef.ImeMode = CType(resources.GetObject("cmdDefineRef.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdDefineRef.Location = CType(resources.GetObject("cmdDefineRef.Location"), System.Drawing.Point)
        Me.cmdDefineRef.Name = "cmdDefineRef"
        Me.cmdDefineRef.RightToLeft = CType(resources.GetObject("cmdDefineRef.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdDefineRef.Size = CType(resources.GetObject("cmdDefineRef.Size"), System.Drawing.Size)
        Me.cmdDefineRef.TabIndex = CType(resources.GetObject("cmdDefineRef.TabIndex"), Integer)
        Me.cmdDefineRef.Text = resources.GetString("cmdDefineRef.Text")
        Me.cmdDefineRef.TextAlign = CType(resources.GetObject("cmdDefineRef.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdDefineRef.Visible = CType(resources.GetObject("cmdDefineRef.Visible"), Boolean)
        '
        'cmdCancel
        '
        Me.cmdCancel.AccessibleDescription = resources.GetString("cmdCancel.AccessibleDescription")
        Me.cmdCancel.AccessibleName = resources.GetString("cmdCancel.AccessibleName")
        Me.cmdCancel.Anchor = CType(resources.GetObject("cmdCancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackgroundImage = CType(resources.GetObject("cmdCancel.BackgroundImage"), System.Drawing.Image)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Dock = CType(resources.GetObject("cmdCancel.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdCancel.Enabled = CType(resources.GetObject("cmdCancel.Enabled"), Boolean)
        Me.cmdCancel.FlatStyle = CType(resources.GetObject("cmdCancel.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdCancel.Font = CType(resources.GetObject("cmdCancel.Font"), System.Drawing.Font)
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = CType(resources.GetObject("cmdCancel.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdCancel.ImageIndex = CType(resources.GetObject("cmdCancel.ImageIndex"), Integer)
        Me.cmdCancel.ImeMode = CType(resources.GetObject("cmdCancel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdCancel.Location = CType(resources.GetObject("cmdCancel.Location"), System.Drawing.Point)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = CType(resources.GetObject("cmdCancel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdCancel.Size = CType(resources.GetObject("cmdCancel.Size"), System.Drawing.Size)
        Me.cmdCancel.TabIndex = CType(resources.GetObject("cmdCancel.TabIndex"), Integer)
        Me.cmdCancel.Text = resources.GetString("cmdCancel.Text")
        Me.cmdCancel.TextAlign = CType(resources.GetObject("cmdCancel.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdCancel.Visible = CType(resources.GetObject("cmdCancel.Visible"), Boolean)
        '
        'panRef1
        '
        Me.panRef1.AccessibleDescription = resources.GetString("panRef1.AccessibleDescription")
        Me.panRef1.AccessibleName = resources.GetString("panRef1.AccessibleName")
        Me.panRef1.Anchor = CType(resources.GetObject("panRef1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.panRef1.AutoScroll = CType(resources.GetObject("panRef1.AutoScroll"), Boolean)
        Me.panRef1.AutoScrollMargin = CType(resources.GetObject("panRef1.AutoScrollMargin"), System.Drawing.Size)
        Me.panRef1.AutoScrollMinSize = CType(resources.GetObject("panRef1.AutoScrollMinSize"), System.Drawing.Size)
        Me.panRef1.BackgroundImage = CType(resources.GetObject("panRef1.BackgroundImage"), System.Drawing.Image)
        Me.panRef1.Controls.Add(Me.Label3)
        Me.panRef1.Controls.Add(Me.Label2)
        Me.panRef1.Controls.Add(Me.Label1)
        Me.panRef1.Controls.Add(Me.txtRef)
        Me.panRef1.Controls.Add(Me.txtReading)
        Me.panRef1.Controls.Add(Me.domLambda)
        Me.panRef1.Dock = CType(resources.GetObject("panRef1.Dock"), System.Windows.Forms.DockStyle)
        Me.panRef1.Enabled = CType(resources.GetObject("panRef1.Enabled"), Boolean)
        Me.panRef1.Font = CType(resources.GetObject("panRef1.Font"), System.Drawing.Font)
        Me.panRef1.ImeMode = CType(resources.GetObject("panRef1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.panRef1.Location = CType(resources.GetObject("panRef1.Location"), System.Drawing.Point)
        Me.panRef1.Name = "panRef1"
        Me.panRef1.RightToLeft = CType(resources.GetObject("panRef1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.panRef1.Size = CType(resources.GetObject("panRef1.Size"), System.Drawing.Size)
        Me.panRef1.TabIndex = CType(resources.GetObject("panRef1.TabIndex"), Integer)
        Me.panRef1.Text = resources.GetString("panRef1.Text")
        Me.panRef1.Visible = CType(resources.GetObject("panRef1.Visible"), Boolean)
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = resources.GetString("Label3.AccessibleDescription")
        Me.Label3.AccessibleName = resources.GetString("Label3.AccessibleName")
        Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"), Boolean)
        Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"), System.Windows.Forms.DockStyle)
        Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"), Integer)
        Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"), Integer)
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = resources.GetString("Label2.AccessibleDescription")
        Me.Label2.AccessibleName = resources.GetString("Label2.AccessibleName")
        Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
        Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"), System.Windows.Forms.DockStyle)
        Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"), Integer)
        Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"), Integer)
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = resources.GetString("Label1.AccessibleDescription")
        Me.Label1.AccessibleName = resources.GetString("Label1.AccessibleName")
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.Dock = CType(resources.GetObject("Label1.Dock"), System.Windows.Forms.DockStyle)
        Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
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
        'txtRef
        '
        Me.txtRef.AccessibleDescription = resources.GetString("txtRef.AccessibleDescription")
        Me.txtRef.AccessibleName = resources.GetString("txtRef.AccessibleName")
        Me.txtRef.Anchor = CType(resources.GetObject("txtRef.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtRef.AutoSize = CType(resources.GetObject("txtRef.AutoSize"), Boolean)
        Me.txtRef.BackgroundImage = CType(resources.GetObject("txtRef.BackgroundImage"), System.Drawing.Image)
        Me.txtRef.Dock = CType(resources.GetObject("txtRef.Dock"), System.Windows.Forms.DockStyle)
        Me.txtRef.Enabled = CType(resources.GetObject("txtRef.Enabled"), Boolean)
        Me.txtRef.Font = CType(resources.GetObject("txtRef.Font"), System.Drawing.Font)
        Me.txtRef.ImeMode = CType(resources.GetObject("txtRef.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtRef.Location = CType(resources.GetObject("txtRef.Location"), System.Drawing.Point)
        Me.txtRef.MaxLength = CType(resources.GetObject("txtRef.MaxLength"), Integer)
        Me.txtRef.Multiline = CType(resources.GetObject("txtRef.Multiline"), Boolean)
        Me.txtRef.Name = "txtRef"
        Me.txtRef.PasswordChar = CType(resources.GetObject("txtRef.PasswordChar"), Char)
        Me.txtRef.RightToLeft = CType(resources.GetObject("txtRef.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtRef.ScrollBars = CType(resources.GetObject("txtRef.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtRef.Size = CType(resources.GetObject("txtRef.Size"), System.Drawing.Size)
        Me.txtRef.TabIndex = CType(resources.GetObject("txtRef.TabIndex"), Integer)
        Me.txtRef.Text = resources.GetString("txtRef.Text")
        Me.txtRef.TextAlign = CType(resources.GetObject("txtRef.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtRef.Visible = CType(resources.GetObject("txtRef.Visible"), Boolean)
        Me.txtRef.WordWrap = CType(resources.GetObject("txtRef.WordWrap"), Boolean)
        '
        'txtReading
        '
        Me.txtReading.AccessibleDescription = resources.GetString("txtReading.AccessibleDescription")
        Me.txtReading.AccessibleName = resources.GetString("txtReading.AccessibleName")
        Me.txtReading.Anchor = CType(resources.GetObject("txtReading.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtReading.AutoSize = CType(resources.GetObject("txtReading.AutoSize"), Boolean)
        Me.txtReading.BackgroundImage = CType(resources.GetObject("txtReading.BackgroundImage"), System.Drawing.Image)
        Me.txtReading.Dock = CType(resources.GetObject("txtReading.Dock"), System.Windows.Forms.DockStyle)
        Me.txtReading.Enabled = CType(resources.GetObject("txtReading.Enabled"), Boolean)
        Me.txtReading.Font = CType(resources.GetObject("txtReading.Font"), System.Drawing.Font)
        Me.txtReading.ImeMode = CType(resources.GetObject("txtReading.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtReading.Location = CType(resources.GetObject("txtReading.Location"), System.Drawing.Point)
        Me.txtReading.MaxLength = CType(resources.GetObject("txtReading.MaxLength"), Integer)
        Me.txtReading.Multiline = CType(resources.GetObject("txtReading.Multiline"), Boolean)
        Me.txtReading.Name = "txtReading"
        Me.txtReading.PasswordChar = CType(resources.GetObject("txtReading.PasswordChar"), Char)
        Me.txtReading.RightToLeft = CType(resources.GetObject("txtReading.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtReading.ScrollBars = CType(resources.GetObject("txtReading.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtReading.Size = CType(resources.GetObject("txtReading.Size"), System.Drawing.Size)
        Me.txtReading.TabIndex = CType(resources.GetObject("txtReading.TabIndex"), Integer)
        Me.txtReading.Text = resources.GetString("txtReading.Text")
        Me.txtReading.TextAlign = CType(resources.GetObject("txtReading.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtReading.Visible = CType(resources.GetObject("txtReading.Visible"), Boolean)
        Me.txtReading.WordWrap = CType(resources.GetObject("txtReading.WordWrap"), Boolean)
        '
        'domLambda
        '
        Me.domLambda.AccessibleDescription = resources.GetString("domLambda.AccessibleDescription")
        Me.domLambda.AccessibleName = resources.GetString("domLambda.AccessibleName")
        Me.domLambda.Anchor = CType(resources.GetObject("domLambda.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.domLambda.Dock = CType(resources.GetObject("domLambda.Dock"), System.Windows.Forms.DockStyle)
        Me.domLambda.Enabled = CType(resources.GetObject("domLambda.Enabled"), Boolean)
        Me.domLambda.Font = CType(resources.GetObject("domLambda.Font"), System.Drawing.Font)
        Me.domLambda.ImeMode = CType(resources.GetObject("domLambda.ImeMode"), System.Windows.Forms.ImeMode)
        Me.domLambda.Location = CType(resources.GetObject("domLambda.Location"), System.Drawing.Point)
        Me.domLambda.Name = "domLambda"
        Me.domLambda.RightToLeft = CType(resources.GetObject("domLambda.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.domLambda.Size = CType(resources.GetObject("domLambda.Size"), System.Drawing.Size)
        Me.domLambda.Sorted = True
        Me.domLambda.TabIndex = CType(resources.GetObject("domLambda.TabIndex"), Integer)
        Me.domLambda.Text = resources.GetString("domLambda.Text")
        Me.domLambda.TextAlign = CType(resources.GetObject("domLambda.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.domLambda.UpDownAlign = CType(resources.GetObject("domLambda.UpDownAlign"), System.Windows.Forms.LeftRightAlignment)
        Me.domLambda.Visible = CType(resources.GetObject("domLambda.Visible"), Boolean)
        Me.domLambda.Wrap = CType(resources.GetObject("domLambda.Wrap"), Boolean)
        '
        'frmReference
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.panRef1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDefineRef)
        Me.Controls.Add(Me.cmdSetRef)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmReference"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.panRef1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
