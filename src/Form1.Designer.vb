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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtqrname = New System.Windows.Forms.TextBox()
        Me.picqrcode = New System.Windows.Forms.PictureBox()
        CType(Me.picqrcode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button1.Location = New System.Drawing.Point(353, 352)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(419, 68)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Generate QR"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(-9, 352)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(356, 68)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "CLEAR"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtqrname
        '
        Me.txtqrname.AllowDrop = True
        Me.txtqrname.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtqrname.Location = New System.Drawing.Point(12, 90)
        Me.txtqrname.Name = "txtqrname"
        Me.txtqrname.Size = New System.Drawing.Size(280, 13)
        Me.txtqrname.TabIndex = 2
        '
        'picqrcode
        '
        Me.picqrcode.Location = New System.Drawing.Point(353, 29)
        Me.picqrcode.Name = "picqrcode"
        Me.picqrcode.Size = New System.Drawing.Size(437, 317)
        Me.picqrcode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picqrcode.TabIndex = 3
        Me.picqrcode.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.picqrcode)
        Me.Controls.Add(Me.txtqrname)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.picqrcode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents txtqrname As TextBox
    Friend WithEvents picqrcode As PictureBox
End Class
