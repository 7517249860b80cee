Namespace LorraTra
Partial Class frmOnHold
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdClearHold As System.Windows.Forms.Button
    Friend WithEvents chkEnableRemoteHold As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOnHold))
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdClearHold = New System.Windows.Forms.Button
        Me.chkEnableRemoteHold = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = resources.GetString("Label1.AccessibleDescription")
        Me.Label1.AccessibleName = resources.GetString("Label1.AccessibleName")
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.CausesValidation = False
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
        'cmdCancel
        '
        Me.cmdCancel.AccessibleDescription = resources.GetString("cmdCancel.AccessibleDescription")
        Me.cmdCancel.AccessibleName = resources.GetString("cmdCancel.AccessibleName")
        Me.cmdCancel.Anchor = CType(resources.GetObject("cmdCancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackgroundImage = CType(resources.GetObject("cmdCancel.BackgroundImage"), System.Drawing.Image)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.OK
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
        'cmdClearHold
        '
        Me.cmdClearHold.AccessibleDescription = resources.GetString("cmdClearHold.AccessibleDescription")
        Me.cmdClearHold.AccessibleName = resources.GetString("cmdClearHold.AccessibleName")
        Me.cmdClearHold.Anchor = CType(resources.GetObject("cmdClearHold.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdClearHold.BackgroundImage = CType(resources.GetObject("cmdClearHold.BackgroundImage"), System.Drawing.Image)
        Me.cmdClearHold.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClearHold.Dock = CType(resources.GetObject("cmdClearHold.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdClearHold.Enabled = CType(resources.GetObject("cmdClearHold.Enabled"), Boolean)
        Me.cmdClearHold.FlatStyle = CType(resources.GetObject("cmdClearHold.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdClearHold.Font = CType(resources.GetObject("cmdClearHold.Font"), System.Drawing.Font)
        Me.cmdClearHold.Image = CType(resources.GetObject("cmdClearHold.Image"), System.Drawing.Image)
        Me.cmdClearHold.ImageAlign = CType(resources.GetObject("cmdClearHold.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdClearHold.ImageIndex = CType(resources.GetObject("cmdClearHold.ImageIndex"), Integer)
        Me.cmdClearHold.ImeMode = CType(resources.GetObject("cmdClearHold.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdClearHold.Location = CType(resources.GetObject("cmdClearHold.Location"), System.Drawing.Point)
        Me.cmdClearHold.Name = "cmdClearHold"
        Me.cmdClearHold.RightToLeft = CType(resources.GetObject("cmdClearHold.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdClearHold.Size = CType(resources.GetObject("cmdClearHold.Size"), System.Drawing.Size)
        Me.cmdClearHold.TabIndex = CType(resources.GetObject("cmdClearHold.TabIndex"), Integer)
        Me.cmdClearHold.Text = resources.GetString("cmdClearHold.Text")
        Me.cmdClearHold.TextAlign = CType(resources.GetObject("cmdClearHold.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdClearHold.Visible = CType(resources.GetObject("cmdClearHold.Visible"), Boolean)
        '
        'chkEnableRemoteHold
        '
        Me.chkEnableRemoteHold.AccessibleDescription = resources.GetString("chkEnableRemoteHold.AccessibleDescription")
        Me.chkEnableRemoteHold.AccessibleName = resources.GetString("chkEnableRemoteHold.AccessibleName")
        Me.chkEnableRemoteHold.Anchor = CType(resources.GetObject("chkEnableRemoteHold.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkEnableRemoteHold.Appearance = CType(resources.GetObject("chkEnableRemoteHold.Appearance"), System.Windows.Forms.Appearance)
        Me.chkEnableRemoteHold.BackgroundImage = CType(resources.GetObject("chkEnableRemoteHold.BackgroundImage"), System.Drawing.Image)
        Me.chkEnableRemoteHold.CheckAlign = CType(resources.GetObject("chkEnableRemoteHold.CheckAlign"), System.Drawing.ContentAlignment)
        Me.chkEnableRemoteHold.Dock = CType(resources.GetObject("chkEnableRemoteHold.Dock"), System.Windows.Forms.DockStyle)
        Me.chkEnableRemoteHold.Enabled = CType(resources.GetObject("chkEnableRemoteHold.Enabled"), Boolean)
        Me.chkEnableRemoteHold.FlatStyle = CType(resources.GetObject("chkEnableRemoteHold.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.chkEnableRemoteHold.Font = CType(resources.GetObject("chkEnableRemoteHold.Font"), System.Drawing.Font)
        Me.chkEnableRemoteHold.Image = CType(resources.GetObject("chkEnableRemoteHold.Image"), System.Drawing.Image)
        Me.chkEnableRemoteHold.ImageAlign = CType(resources.GetObject("chkEnableRemoteHold.ImageAlign"), System.Drawing.ContentAlignment)
        Me.chkEnableRemoteHold.ImageIndex = CType(resources.GetObject("chkEnableRemoteHold.ImageIndex"), Integer)
        Me.chkEnableRemoteHold.ImeMode = CType(resources.GetObject("chkEnableRemoteHold.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkEnableRemoteHold.Location = CType(resources.GetObject("chkEnableRemoteHold.Location"), System.Drawing.Point)
        Me.chkEnableRemoteHold.Name = "chkEnableRemoteHold"
        Me.chkEnableRemoteHold.RightToLeft = CType(resources.GetObject("chkEnableRemoteHold.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkEnableRemoteHold.Size = CType(resources.GetObject("chkEnableRemoteHold.Size"), System.Drawing.Size)
        Me.chkEnableRemoteHold.TabIndex = CType(resources.GetObject("chkEnableRemoteHold.TabIndex"), Integer)
        Me.chkEnableRemoteHold.Text = resources.GetString("chkEnableRemoteHold.Text")
        Me.chkEnableRemoteHold.TextAlign = CType(resources.GetObject("chkEnableRemoteHold.TextAlign"), System.Drawing.ContentAlignment)
        Me.chkEnableRemoteHold.Visible = CType(resources.GetObject("chkEnableRemoteHold.Visible"), Boolean)
        '
        'frmOnHold
        '
        Me.AcceptButton = Me.cmdCancel
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdClearHold
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.chkEnableRemoteHold)
        Me.Controls.Add(Me.cmdClearHold)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmOnHold"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
