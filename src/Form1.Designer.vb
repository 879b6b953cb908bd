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
        Me.btnSend = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtSend = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Flow_None = New System.Windows.Forms.CheckBox()
        Me.Flow_Hardware = New System.Windows.Forms.CheckBox()
        Me.Bit2 = New System.Windows.Forms.CheckBox()
        Me.Bit1 = New System.Windows.Forms.CheckBox()
        Me.None = New System.Windows.Forms.CheckBox()
        Me.Even = New System.Windows.Forms.CheckBox()
        Me.Odd = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Baud = New System.Windows.Forms.ComboBox()
        Me.Serial_Connect = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Port = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Bits = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSend
        '
        Me.btnSend.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSend.Enabled = False
        Me.btnSend.Location = New System.Drawing.Point(385, 16)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(139, 25)
        Me.btnSend.TabIndex = 17
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Host Name:"
        '
        'btnConnect
        '
        Me.btnConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConnect.Location = New System.Drawing.Point(26, 139)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(139, 25)
        Me.btnConnect.TabIndex = 3
        Me.btnConnect.Text = "Connect Ethernet"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'txtPort
        '
        Me.txtPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPort.Location = New System.Drawing.Point(26, 108)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(64, 20)
        Me.txtPort.TabIndex = 2
        Me.txtPort.Text = "19203"
        '
        'txtAddress
        '
        Me.txtAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress.Location = New System.Drawing.Point(26, 60)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(100, 20)
        Me.txtAddress.TabIndex = 1
        Me.txtAddress.Text = "127.0.0.1"
        '
        'txtSend
        '
        Me.txtSend.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtSend.Location = New System.Drawing.Point(24, 53)
        Me.txtSend.Multiline = True
        Me.txtSend.Name = "txtSend"
        Me.txtSend.ReadOnly = True
        Me.txtSend.Size = New System.Drawing.Size(500, 75)
        Me.txtSend.TabIndex = 16
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox1.Location = New System.Drawing.Point(24, 167)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(500, 75)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Flow_None)
        Me.Panel1.Controls.Add(Me.Flow_Hardware)
        Me.Panel1.Controls.Add(Me.Bit2)
        Me.Panel1.Controls.Add(Me.Bit1)
        Me.Panel1.Controls.Add(Me.None)
        Me.Panel1.Controls.Add(Me.Even)
        Me.Panel1.Controls.Add(Me.Odd)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Baud)
        Me.Panel1.Controls.Add(Me.Serial_Connect)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Port)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Bits)
        Me.Panel1.Location = New System.Drawing.Point(237, 276)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(287, 263)
        Me.Panel1.TabIndex = 14
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(143, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Status"
        '
        'Flow_None
        '
        Me.Flow_None.AutoSize = True
        Me.Flow_None.Location = New System.Drawing.Point(211, 184)
        Me.Flow_None.Name = "Flow_None"
        Me.Flow_None.Size = New System.Drawing.Size(52, 17)
        Me.Flow_None.TabIndex = 14
        Me.Flow_None.Text = "None"
        Me.Flow_None.UseVisualStyleBackColor = True
        '
        'Flow_Hardware
        '
        Me.Flow_Hardware.AutoSize = True
        Me.Flow_Hardware.Location = New System.Drawing.Point(122, 185)
        Me.Flow_Hardware.Name = "Flow_Hardware"
        Me.Flow_Hardware.Size = New System.Drawing.Size(72, 17)
        Me.Flow_Hardware.TabIndex = 13
        Me.Flow_Hardware.Text = "Hardware"
        Me.Flow_Hardware.UseVisualStyleBackColor = True
        '
        'Bit2
        '
        Me.Bit2.AutoSize = True
        Me.Bit2.Location = New System.Drawing.Point(174, 160)
        Me.Bit2.Name = "Bit2"
        Me.Bit2.Size = New System.Drawing.Size(32, 17)
        Me.Bit2.TabIndex = 12
        Me.Bit2.Text = "2"
        Me.Bit2.UseVisualStyleBackColor = True
        '
        'Bit1
        '
        Me.Bit1.AutoSize = True
        Me.Bit1.Location = New System.Drawing.Point(122, 161)
        Me.Bit1.Name = "Bit1"
        Me.Bit1.Size = New System.Drawing.Size(32, 17)
        Me.Bit1.TabIndex = 10
        Me.Bit1.Text = "1"
        Me.Bit1.UseVisualStyleBackColor = True
        '
        'None
        '
        Me.None.AutoSize = True
        Me.None.Location = New System.Drawing.Point(231, 138)
        Me.None.Name = "None"
        Me.None.Size = New System.Drawing.Size(52, 17)
        Me.None.TabIndex = 9
        Me.None.Text = "None"
        Me.None.UseVisualStyleBackColor = True
        '
        'Even
        '
        Me.Even.AutoSize = True
        Me.Even.Location = New System.Drawing.Point(174, 138)
        Me.Even.Name = "Even"
        Me.Even.Size = New System.Drawing.Size(51, 17)
        Me.Even.TabIndex = 8
        Me.Even.Text = "Even"
        Me.Even.UseVisualStyleBackColor = True
        '
        'Odd
        '
        Me.Odd.AutoSize = True
        Me.Odd.Location = New System.Drawing.Point(122, 139)
        Me.Odd.Name = "Odd"
        Me.Odd.Size = New System.Drawing.Size(46, 17)
        Me.Odd.TabIndex = 7
        Me.Odd.Text = "Odd"
        Me.Odd.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(11, 183)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 13)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "FLOW CONTROL:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(41, 161)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "STOP BITS:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(58, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "PARITY:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "DATA BITS:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(35, 85)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "BAUD RATE:"
        '
        'Baud
        '
        Me.Baud.FormattingEnabled = True
        Me.Baud.Items.AddRange(New Object() {"2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        Me.Baud.Location = New System.Drawing.Point(122, 82)
        Me.Baud.Name = "Baud"
        Me.Baud.Size = New System.Drawing.Size(121, 21)
        Me.Baud.TabIndex = 5
        '
        'Serial_Connect
        '
        Me.Serial_Connect.Location = New System.Drawing.Point(122, 218)
        Me.Serial_Connect.Name = "Serial_Connect"
        Me.Serial_Connect.Size = New System.Drawing.Size(139, 25)
        Me.Serial_Connect.TabIndex = 15
        Me.Serial_Connect.Text = "Connect Serial Port"
        Me.Serial_Connect.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(129, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Serial Port Setup:"
        '
        'Port
        '
        Me.Port.FormattingEnabled = True
        Me.Port.Location = New System.Drawing.Point(122, 55)
        Me.Port.Name = "Port"
        Me.Port.Size = New System.Drawing.Size(121, 21)
        Me.Port.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(67, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "PORT:"
        '
        'Bits
        '
        Me.Bits.FormattingEnabled = True
        Me.Bits.Items.AddRange(New Object() {"5", "6", "7", "8"})
        Me.Bits.Location = New System.Drawing.Point(122, 109)
        Me.Bits.Name = "Bits"
        Me.Bits.Size = New System.Drawing.Size(121, 21)
        Me.Bits.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Port:"
        '
        'Panel2
        '
        Me.Panel2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.txtPort)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtAddress)
        Me.Panel2.Controls.Add(Me.btnConnect)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(24, 276)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(207, 181)
        Me.Panel2.TabIndex = 16
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(115, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Status"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(113, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Ethernet Setup:"
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(21, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(177, 15)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Text To Be Sent To Server:"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(21, 140)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(204, 15)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Text To Be Sent To Serial Port:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(549, 556)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.txtSend)
        Me.Controls.Add(Me.btnSend)
        Me.Name = "Form1"
        Me.Text = "Ethernet To Serial"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtSend As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Flow_None As System.Windows.Forms.CheckBox
    Friend WithEvents Flow_Hardware As System.Windows.Forms.CheckBox
    Friend WithEvents Bit2 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit1 As System.Windows.Forms.CheckBox
    Friend WithEvents None As System.Windows.Forms.CheckBox
    Friend WithEvents Even As System.Windows.Forms.CheckBox
    Friend WithEvents Odd As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Baud As System.Windows.Forms.ComboBox
    Friend WithEvents Serial_Connect As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Port As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Bits As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label

End Class
