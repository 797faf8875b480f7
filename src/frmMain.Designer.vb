<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.LstAdapters = New System.Windows.Forms.ListView()
        Me.lblError = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.buttonReset = New System.Windows.Forms.Button()
        Me.lblAdminWarning = New System.Windows.Forms.Label()
        Me.buttonChangeIP = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LstAdapters
        '
        Me.LstAdapters.Location = New System.Drawing.Point(-1, 45)
        Me.LstAdapters.MultiSelect = False
        Me.LstAdapters.Name = "LstAdapters"
        Me.LstAdapters.Size = New System.Drawing.Size(625, 177)
        Me.LstAdapters.TabIndex = 0
        Me.LstAdapters.UseCompatibleStateImageBehavior = False
        Me.LstAdapters.View = System.Windows.Forms.View.Details
        '
        'lblError
        '
        Me.lblError.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(0, 224)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(623, 75)
        Me.lblError.TabIndex = 1
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 5000
        '
        'buttonReset
        '
        Me.buttonReset.Location = New System.Drawing.Point(520, 4)
        Me.buttonReset.Name = "buttonReset"
        Me.buttonReset.Size = New System.Drawing.Size(97, 28)
        Me.buttonReset.TabIndex = 2
        Me.buttonReset.Text = "Reset Network"
        Me.buttonReset.UseVisualStyleBackColor = True
        '
        'lblAdminWarning
        '
        Me.lblAdminWarning.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAdminWarning.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAdminWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdminWarning.ForeColor = System.Drawing.Color.Red
        Me.lblAdminWarning.Location = New System.Drawing.Point(0, 0)
        Me.lblAdminWarning.Name = "lblAdminWarning"
        Me.lblAdminWarning.Size = New System.Drawing.Size(623, 44)
        Me.lblAdminWarning.TabIndex = 3
        Me.lblAdminWarning.Text = resources.GetString("lblAdminWarning.Text")
        Me.lblAdminWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAdminWarning.Visible = False
        '
        'buttonChangeIP
        '
        Me.buttonChangeIP.Location = New System.Drawing.Point(417, 4)
        Me.buttonChangeIP.Name = "buttonChangeIP"
        Me.buttonChangeIP.Size = New System.Drawing.Size(97, 28)
        Me.buttonChangeIP.TabIndex = 4
        Me.buttonChangeIP.Text = "Change IP"
        Me.buttonChangeIP.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 299)
        Me.Controls.Add(Me.lblAdminWarning)
        Me.Controls.Add(Me.buttonChangeIP)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.buttonReset)
        Me.Controls.Add(Me.LstAdapters)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PeldeTix Network Configuration Tool"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LstAdapters As System.Windows.Forms.ListView
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents buttonReset As System.Windows.Forms.Button
    Friend WithEvents lblAdminWarning As System.Windows.Forms.Label
    Friend WithEvents buttonChangeIP As System.Windows.Forms.Button

End Class
