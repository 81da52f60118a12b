<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResolveSingle
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuClose = New System.Windows.Forms.MenuItem
        Me.mnuResolve = New System.Windows.Forms.MenuItem
        Me.lstView = New System.Windows.Forms.ListView
        Me.fldHost = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.mnuClear = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuClose)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'mnuClose
        '
        Me.mnuClose.Text = "Close"
        '
        'mnuResolve
        '
        Me.mnuResolve.Text = "Resolve"
        '
        'lstView
        '
        Me.lstView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstView.FullRowSelect = True
        Me.lstView.Location = New System.Drawing.Point(3, 3)
        Me.lstView.Name = "lstView"
        Me.lstView.Size = New System.Drawing.Size(234, 230)
        Me.lstView.TabIndex = 12
        '
        'fldHost
        '
        Me.fldHost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fldHost.Location = New System.Drawing.Point(46, 239)
        Me.fldHost.MaxLength = 256
        Me.fldHost.Name = "fldHost"
        Me.fldHost.Size = New System.Drawing.Size(191, 21)
        Me.fldHost.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(6, 239)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 20)
        Me.Label1.Text = "Host:"
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.mnuResolve)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.mnuSave)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.mnuClear)
        Me.MenuItem1.Text = "Menu"
        '
        'mnuSave
        '
        Me.mnuSave.Text = "Save Results to File"
        '
        'mnuClear
        '
        Me.mnuClear.Text = "Clear List"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "-"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "-"
        '
        'frmResolveSingle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.fldHost)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstView)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmResolveSingle"
        Me.Text = "Mass rDNS - Single"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResolve As System.Windows.Forms.MenuItem
    Friend WithEvents lstView As System.Windows.Forms.ListView
    Friend WithEvents fldHost As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClear As System.Windows.Forms.MenuItem
End Class
