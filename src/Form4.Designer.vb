<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form4
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form4))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pb_btn1 = New System.Windows.Forms.PictureBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.pb_btn2 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.pb_btn3 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        CType(Me.pb_btn1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.pb_btn2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.pb_btn3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(23, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(324, 215)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'pb_btn1
        '
        Me.pb_btn1.BackColor = System.Drawing.Color.Transparent
        Me.pb_btn1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pb_btn1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pb_btn1.Location = New System.Drawing.Point(306, 284)
        Me.pb_btn1.Margin = New System.Windows.Forms.Padding(2)
        Me.pb_btn1.Name = "pb_btn1"
        Me.pb_btn1.Size = New System.Drawing.Size(62, 25)
        Me.pb_btn1.TabIndex = 14
        Me.pb_btn1.TabStop = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(210, 387)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(162, 23)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "Used to take focus"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(397, 352)
        Me.TabControl1.TabIndex = 19
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pb_btn1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(389, 326)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Upgrade"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.pb_btn2)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(389, 326)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Enter Code"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(19, 236)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(347, 20)
        Me.TextBox1.TabIndex = 18
        '
        'pb_btn2
        '
        Me.pb_btn2.BackColor = System.Drawing.Color.Transparent
        Me.pb_btn2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pb_btn2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pb_btn2.Location = New System.Drawing.Point(304, 272)
        Me.pb_btn2.Margin = New System.Windows.Forms.Padding(2)
        Me.pb_btn2.Name = "pb_btn2"
        Me.pb_btn2.Size = New System.Drawing.Size(62, 25)
        Me.pb_btn2.TabIndex = 16
        Me.pb_btn2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(29, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(337, 190)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "...COMPLETE YOUR UPGRADE TO atomiccleaner3 PRO..." & vbCrLf & vbCrLf & vbCrLf & "Enter the LICENCE code into the box below." & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "CLICK [Okay] TO FINISH UPGRADE" & vbCrLf
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pb_btn3)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(389, 326)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Licence"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pb_btn3
        '
        Me.pb_btn3.BackColor = System.Drawing.Color.Transparent
        Me.pb_btn3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pb_btn3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pb_btn3.Location = New System.Drawing.Point(293, 277)
        Me.pb_btn3.Margin = New System.Windows.Forms.Padding(2)
        Me.pb_btn3.Name = "pb_btn3"
        Me.pb_btn3.Size = New System.Drawing.Size(62, 25)
        Me.pb_btn3.TabIndex = 19
        Me.pb_btn3.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoEllipsis = True
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(18, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(337, 190)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "LICENCE DETAILS"
        '
        'TabPage4
        '
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(389, 326)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Reinstall Licence"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(429, 450)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button3)
        Me.Name = "Form4"
        Me.Text = "Form4"
        CType(Me.pb_btn1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.pb_btn2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.pb_btn3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pb_btn1 As PictureBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents pb_btn2 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents pb_btn3 As PictureBox
End Class
