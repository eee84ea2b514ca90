Namespace DraveVik
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form7
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button3 = New System.Windows.Forms.Button()
        InitializeComponent()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents txtCari As System.Windows.Forms.TextBox

    'NOTE: Me.Name is not set here: Form7's Shared field name would take it.
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbx_username = New System.Windows.Forms.TextBox()
        Me.tbx_password = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.tbx_foto = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.txtCari = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.Text = "Username"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.Text = "Password"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.Text = "Status"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        Me.Label4.Text = "Foto"
        '
        'tbx_username
        '
        Me.tbx_username.Location = New System.Drawing.Point(100, 12)
        Me.tbx_username.Name = "tbx_username"
        Me.tbx_username.Size = New System.Drawing.Size(200, 22)
        '
        'tbx_password
        '
        Me.tbx_password.Location = New System.Drawing.Point(100, 42)
        Me.tbx_password.Name = "tbx_password"
        Me.tbx_password.Size = New System.Drawing.Size(165, 22)
        Me.tbx_password.UseSystemPasswordChar = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(270, 41)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(30, 24)
        Me.Button7.Text = "👁"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(100, 72)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(200, 22)
        '
        'tbx_foto
        '
        Me.tbx_foto.Location = New System.Drawing.Point(100, 102)
        Me.tbx_foto.Name = "tbx_foto"
        Me.tbx_foto.Size = New System.Drawing.Size(200, 22)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(310, 101)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 24)
        Me.Button1.Text = "Pilih Foto"
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(100, 132)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(120, 120)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(100, 262)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 26)
        Me.Button5.Text = "Simpan"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(181, 262)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 26)
        Me.Button2.Text = "Batal"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(262, 262)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 26)
        Me.Button4.Text = "Baru"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(343, 262)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 26)
        Me.Button6.Text = "Hapus"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 303)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.Text = "Cari"
        '
        'txtCari
        '
        Me.txtCari.Location = New System.Drawing.Point(100, 300)
        Me.txtCari.Name = "txtCari"
        Me.txtCari.Size = New System.Drawing.Size(200, 22)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(310, 299)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 24)
        Me.Button3.Text = "Cari"
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 332)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(760, 220)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = ""
        '
        'Form7
        '
        Me.ClientSize = New System.Drawing.Size(784, 564)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Label5,
            Me.tbx_username, Me.tbx_password, Me.Button7, Me.ComboBox1, Me.tbx_foto, Me.Button1, Me.PictureBox2,
            Me.Button5, Me.Button2, Me.Button4, Me.Button6, Me.txtCari, Me.Button3, Me.DataGridView1})
        Me.Text = "Data User"
        AddHandler Me.Load, AddressOf Me.Form7_Load
        AddHandler Me.Button1.Click, AddressOf Me.Button1_Click
        AddHandler Me.Button5.Click, AddressOf Me.Button5_Click
        AddHandler Me.Button2.Click, AddressOf Me.Button2_Click
        AddHandler Me.Button4.Click, AddressOf Me.Button4_Click
        AddHandler Me.Button6.Click, AddressOf Me.Button2_Click_1
        AddHandler Me.Button3.Click, AddressOf Me.Button3_Click_1
        AddHandler Me.Button7.Click, AddressOf Me.Button7_Click
        AddHandler Me.tbx_username.KeyDown, AddressOf Me.tbx_username_KeyDown
        AddHandler Me.tbx_password.KeyDown, AddressOf Me.tbx_password_KeyDown
        AddHandler Me.ComboBox1.KeyDown, AddressOf Me.ComboBox1_KeyDown
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
End Namespace
