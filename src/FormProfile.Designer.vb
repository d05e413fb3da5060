<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProfile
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuOpenProfile = New System.Windows.Forms.MenuItem()
        Me.MenuDelete = New System.Windows.Forms.MenuItem()
        Me.lvProfiles = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuOpenProfile)
        Me.MenuItem1.MenuItems.Add(Me.MenuDelete)
        Me.MenuItem1.Text = "Profile"
        '
        'MenuOpenProfile
        '
        Me.MenuOpenProfile.Text = "Open"
        '
        'MenuDelete
        '
        Me.MenuDelete.Text = "Delete"
        '
        'lvProfiles
        '
        Me.lvProfiles.Location = New System.Drawing.Point(3, 3)
        Me.lvProfiles.Name = "lvProfiles"
        Me.lvProfiles.Size = New System.Drawing.Size(170, 125)
        Me.lvProfiles.TabIndex = 0
        Me.lvProfiles.View = System.Windows.Forms.View.List
        '
        'FormProfile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.lvProfiles)
        Me.Menu = Me.mainMenu1
        Me.Name = "FormProfile"
        Me.Text = "FormProfile"
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents lvProfiles As System.Windows.Forms.ListView
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuOpenProfile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDelete As System.Windows.Forms.MenuItem
End Class
