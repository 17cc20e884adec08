<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.CookieProgress = New System.Windows.Forms.ProgressBar()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.AboutButton = New System.Windows.Forms.Button()
        Me.OnlineChk = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CookieProgress
        '
        Me.CookieProgress.Location = New System.Drawing.Point(12, 12)
        Me.CookieProgress.Name = "CookieProgress"
        Me.CookieProgress.Size = New System.Drawing.Size(298, 31)
        Me.CookieProgress.TabIndex = 0
        '
        'ClearButton
        '
        Me.ClearButton.Location = New System.Drawing.Point(84, 58)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(153, 31)
        Me.ClearButton.TabIndex = 1
        Me.ClearButton.Text = "Delete Cookies"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'AboutButton
        '
        Me.AboutButton.Location = New System.Drawing.Point(306, 85)
        Me.AboutButton.Name = "AboutButton"
        Me.AboutButton.Size = New System.Drawing.Size(17, 20)
        Me.AboutButton.TabIndex = 2
        Me.AboutButton.Text = "?"
        Me.AboutButton.UseVisualStyleBackColor = True
        '
        'OnlineChk
        '
        Me.OnlineChk.Location = New System.Drawing.Point(12, 79)
        Me.OnlineChk.Name = "OnlineChk"
        Me.OnlineChk.Size = New System.Drawing.Size(66, 20)
        Me.OnlineChk.TabIndex = 3
        Me.OnlineChk.Text = "Settings"
        Me.OnlineChk.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.ClientSize = New System.Drawing.Size(322, 104)
        Me.Controls.Add(Me.OnlineChk)
        Me.Controls.Add(Me.AboutButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.CookieProgress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(328, 132)
        Me.MinimumSize = New System.Drawing.Size(328, 132)
        Me.Name = "Form1"
        Me.Text = "Delete My Cookies"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CookieProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents AboutButton As System.Windows.Forms.Button
    Friend WithEvents OnlineChk As System.Windows.Forms.Button
End Class
