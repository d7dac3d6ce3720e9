<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StermApp
    '''<summary>
    '''Required designer variable.
    '''</summary>
    Private components As System.ComponentModel.IContainer

    '''<summary>
    '''Clean up any resources being used.
    '''</summary>
    '''<param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code"

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(StermApp))
        Me.pictureBox1 = New PictureBox()
        Me.comboBox3 = New ComboBox()
        Me.label15 = New Label()
        Me.comboBox2 = New ComboBox()
        Me.comboBox1 = New ComboBox()
        Me.button2 = New Button()
        Me.button1 = New Button()
        Me.textBox1 = New TextBox()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        ' 
        ' pictureBox1
        ' 
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
        Me.pictureBox1.InitialImage = Nothing
        Me.pictureBox1.Location = New System.Drawing.Point(12, 13)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(146, 85)
        Me.pictureBox1.TabIndex = 1
        Me.pictureBox1.TabStop = False
        ' 
        ' comboBox3
        ' 
        Me.comboBox3.Font = New System.Drawing.Font("Arial", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboBox3.FormattingEnabled = True
        Me.comboBox3.Items.AddRange(New Object() {" 437  United States", " 936  Simplified Chinese (GB2312)", " 950  Traditional Chinese (Big5)"})
        Me.comboBox3.Location = New System.Drawing.Point(267, 64)
        Me.comboBox3.Name = "comboBox3"
        Me.comboBox3.Size = New System.Drawing.Size(297, 25)
        Me.comboBox3.TabIndex = 23
        ' 
        ' label15
        ' 
        Me.label15.AutoSize = True
        Me.label15.Font = New System.Drawing.Font("Arial", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label15.Location = New System.Drawing.Point(173, 67)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(85, 17)
        Me.label15.TabIndex = 22
        Me.label15.Text = "Code Page:"
        ' 
        ' comboBox2
        ' 
        Me.comboBox2.Font = New System.Drawing.Font("Arial", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboBox2.FormattingEnabled = True
        Me.comboBox2.Items.AddRange(New Object() {"115200", "57600", "38400", "19200", "9600", "4800", "2400", "1200", "600", "300"})
        Me.comboBox2.Location = New System.Drawing.Point(267, 15)
        Me.comboBox2.Name = "comboBox2"
        Me.comboBox2.Size = New System.Drawing.Size(77, 25)
        Me.comboBox2.TabIndex = 21
        ' 
        ' comboBox1
        ' 
        Me.comboBox1.Font = New System.Drawing.Font("Arial", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboBox1.FormattingEnabled = True
        Me.comboBox1.Location = New System.Drawing.Point(175, 16)
        Me.comboBox1.Name = "comboBox1"
        Me.comboBox1.Size = New System.Drawing.Size(77, 25)
        Me.comboBox1.TabIndex = 20
        ' 
        ' button2
        ' 
        Me.button2.Font = New System.Drawing.Font("Arial", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.button2.Location = New System.Drawing.Point(464, 12)
        Me.button2.Name = "button2"
        Me.button2.Size = New System.Drawing.Size(100, 29)
        Me.button2.TabIndex = 19
        Me.button2.Text = "Disconnect"
        Me.button2.UseVisualStyleBackColor = True
        ' 
        ' button1
        ' 
        Me.button1.Font = New System.Drawing.Font("Arial", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.button1.Location = New System.Drawing.Point(357, 12)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(100, 29)
        Me.button1.TabIndex = 18
        Me.button1.Text = "Connect"
        Me.button1.UseVisualStyleBackColor = True
        ' 
        ' textBox1
        ' 
        Me.textBox1.BackColor = System.Drawing.SystemColors.Window
        Me.textBox1.Font = New System.Drawing.Font("Arial", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textBox1.Location = New System.Drawing.Point(15, 117)
        Me.textBox1.Multiline = True
        Me.textBox1.Name = "textBox1"
        Me.textBox1.ReadOnly = True
        Me.textBox1.ScrollBars = ScrollBars.Vertical
        Me.textBox1.Size = New System.Drawing.Size(550, 299)
        Me.textBox1.TabIndex = 24
        ' 
        ' StermApp
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(580, 431)
        Me.Controls.Add(Me.textBox1)
        Me.Controls.Add(Me.comboBox3)
        Me.Controls.Add(Me.label15)
        Me.Controls.Add(Me.comboBox2)
        Me.Controls.Add(Me.comboBox1)
        Me.Controls.Add(Me.button2)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.pictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "StermApp"
        Me.Text = "STerm Demo Application"
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Private WithEvents pictureBox1 As PictureBox
    Private WithEvents comboBox3 As ComboBox
    Private WithEvents label15 As Label
    Private WithEvents comboBox2 As ComboBox
    Private WithEvents comboBox1 As ComboBox
    Private WithEvents button2 As Button
    Private WithEvents button1 As Button
    Private WithEvents textBox1 As TextBox
End Class
