Namespace LorraTra
Partial Class frmKitsError
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdRetry As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents chkManualRetry As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmKitsError))
        Me.cmdRetry = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.chkManualRetry = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdRetry
        '
        Me.cmdRetry.AccessibleDescription = resources.GetString("cmdRetry.AccessibleDescription")
        Me.cmdRetry.AccessibleName = resources.GetString("cmdRetry.AccessibleName")
        Me.cmdRetry.Anchor = CType(resources.GetObject("cmdRetry.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdRetry.BackgroundImage = CType(resources.GetObject("cmdRetry.BackgroundImage"), System.Drawing.Image)
        Me.cmdRetry.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.cmdRetry.Dock = CType(resources.GetObject("cmdRetry.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdRetry.Enabled = CType(resources.GetObject("cmdRetry.Enabled"), Boolean)
        Me.cmdRetry.FlatStyle = CType(resources.GetObject("cmdRetry.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdRetry.Font = CType(resources.GetObject("cmdRetry.Font"), System.Drawing.Font)
        Me.cmdRetry.Image = CType(resources.GetObject("cmdRetry.Image"), System.Drawing.Image)
        Me.cmdRetry.ImageAlign = CType(resources.GetObject("cmdRetry.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdRetry.ImageIndex = CType(resources.GetObject("cmdRetry.ImageIndex"), Integer)
        Me.cmdRetry.ImeMode = CType(resources.GetObject("cmdRetry.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdRetry.Location = CType(resources.GetObject("cmdRetry.Location"), System.Drawing.Point)
        Me.cmdRetry.Name = "cmdRetry"
        Me.cmdRetry.RightToLeft = CType(resources.GetObject("cmdRetry.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdRetry.Size = CType(resources.GetObject("cmdRetry.Size"), System.Drawing.Size)
        Me.cmdRetry.TabIndex = CType(resources.GetObject("cmdRetry.TabIndex"), Integer)
        Me.cmdRetry.Text = resources.GetString("cmdRetry.Text")
        Me.cmdRetry.TextAlign = CType(resources.GetObject("cmdRetry.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdRetry.Visible = CType(resources.GetObject("cmdRetry.Visible"), Boolean)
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
        'cmdExit
        '
        Me.cmdExit.AccessibleDescription = resources.GetString("cmdExit.AccessibleDescription")
        Me.cmdExit.AccessibleName = resources.GetString("cmdExit.AccessibleName")
        Me.cmdExit.Anchor = CType(resources.GetObject("cmdExit.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackgroundImage = CType(resources.GetObject("cmdExit.BackgroundImage"), System.Drawing.Image)
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.cmdExit.Dock = CType(resources.GetObject("cmdExit.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdExit.Enabled = CType(resources.GetObject("cmdExit.Enabled"), Boolean)
        Me.cmdExit.FlatStyle = CType(resources.GetObject("cmdExit.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdExit.Font = CType(resources.GetObject("cmdExit.Font"), System.Drawing.Font)
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = CType(resources.GetObject("cmdExit.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdExit.ImageIndex = CType(resources.GetObject("cmdExit.ImageIndex"), Integer)
        Me.cmdExit.ImeMode = CType(resources.GetObject("cmdExit.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdExit.Location = CType(resources.GetObject("cmdExit.Location"), System.Drawing.Point)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = CType(resources.GetObject("cmdExit.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdExit.Size = CType(resources.GetObject("cmdExit.Size"), System.Drawing.Size)
        Me.cmdExit.TabIndex = CType(resources.GetObject("cmdExit.TabIndex"), Integer)
        Me.cmdExit.Text = resources.GetString("cmdExit.Text")
        Me.cmdExit.TextAlign = CType(resources.GetObject("cmdExit.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdExit.Visible = CType(resources.GetObject("cmdExit.Visible"), Boolean)
        '
        'chkManualRetry
        '
        Me.chkManualRetry.AccessibleDescription = resources.GetString("chkManualRetry.AccessibleDescription")
        Me.chkManualRetry.AccessibleName = resources.GetString("chkManualRetry.AccessibleName")
        Me.chkManualRetry.Anchor = CType(resources.GetObject("chkManualRetry.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkManualRetry.Appearance = CType(resources.GetObject("chkManualRetry.Appearance"), System.Windows.Forms.Appearance)
        Me.chkManualRetry.BackgroundImage = CType(resources.GetObject("chkManualRetry.BackgroundImage"), System.Drawing.Image)
        Me.chkManualRetry.CheckAlign = CType(resources.GetObject("chkManualRetry.CheckAlign"), System.Drawing.ContentAlignment)
        Me.chkManualRetry.Dock = CType(resources.GetObject("chkManualRetry.Dock"), System.Windows.Forms.DockStyle)
        Me.chkManualRetry.Enabled = CType(resources.GetObject("chkManualRetry.Enabled"), Boolean)
        Me.chkManualRetry.FlatStyle = CType(resources.GetObject("chkManualRetry.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.chkManualRetry.Font = CType(resources.GetObject("chkManualRetry.Font"), System.Drawing.Font)
        Me.chkManualRetry.Image = CType(resources.GetObject("chkManualRetry.Image"), System.Drawing.Image)
        Me.chkManualRetry.ImageAlign = CType(resources.GetObject("chkManualRetry.ImageAlign"), System.Drawing.ContentAlignment)
        Me.chkManualRetry.ImageIndex = CType(resources.GetObject("chkManualRetry.ImageIndex"), Integer)
        Me.chkManualRetry.ImeMode = CType(resources.GetObject("chkManualRetry.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkManualRetry.Location = CType(resources.GetObject("chkManualRetry.Location"), System.Drawing.Point)
        Me.chkManualRetry.Name = "chkManualRetry"
        Me.chkManualRetry.RightToLeft = CType(resources.GetObject("chkManualRetry.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkManualRetry.Size = CType(resources.GetObject("chkManualRetry.Size"), System.Drawing.Size)
        Me.chkManualRetry.TabIndex = CType(resources.GetObject("chkManualRetry.TabIndex"), Integer)
        Me.chkManualRetry.Text = resources.GetString("chkManualRetry.Text")
        Me.chkManualRetry.TextAlign = CType(resources.GetObject("chkManualRetry.TextAlign"), System.Drawing.ContentAlignment)
        Me.chkManualRetry.Visible = CType(resources.GetObject("chkManualRetry.Visible"), Boolean)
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
        'frmKitsError
        '
        Me.AcceptButton = Me.cmdRetry
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.Alert
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkManualRetry)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdRetry)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmKitsError"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
End Namespace
