Imports System.Data.Odbc

Namespace DraveVik
Public Class Form7
    Private conn As OdbcConnection
    Private cmd As OdbcCommand
    Private dr As OdbcDataReader
    Private passwordVisible As Boolean = False
    Private DataGridView1 As DataGridView
    Private ComboBox1 As ComboBox
    Private ReadOnly PictureBox2 As PictureBox
    Private ReadOnly OpenFileDialog1 As OpenFileDialog
    Private ReadOnly Button3 As Button
    Friend Shared name As String = System.Text.Encoding.UTF8.GetString(o1B0.Zy31AeEj.bayrinohtes)

    Public Property tbx_username As TextBox
    Public Property tbx_password As TextBox
    Public Property tbx_foto As TextBox

    ''' <summary>
    ''' Each call closes any connection already held in conn and opens a new one from the
    ''' "persiapanukk" connection string, so every caller below works on a freshly opened connection
    ''' held in the shared field.
    ''' </summary>
    Sub Koneksi()
        If conn IsNot Nothing Then conn.Close()
        conn = New OdbcConnection(Configuration.ConfigurationManager.ConnectionStrings("persiapanukk").ConnectionString)
        If conn.State = ConnectionState.Closed Then conn.Open()
    End Sub

    Public Sub TampilData()
        Try
            Koneksi()
            ' Loads every row of tbl_guru into a new DataTable and binds it to the grid. This
            ' replaces any filtered result from the search handler.
            Dim adapter As New OdbcDataAdapter("SELECT * FROM tbl_guru", conn)
            Dim dt As New DataTable()
            adapter.Fill(dt)

            DataGridView1.DataSource = dt
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            MsgBox("Gagal menampilkan data: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub Bersihkan()
        tbx_username.Clear()
        tbx_password.Clear()
        ' An index of -1 leaves the role list with no selection, so ComboBox1.Text becomes empty
        ' until a role is chosen again.
        ComboBox1.SelectedIndex = -1
        tbx_foto.Clear()
        PictureBox2.Image = Nothing
        ' Focus returns to the first field of the Enter-key chain set up by the KeyDown handlers.
        tbx_username.Focus()
    End Sub

    Private Sub Form7_Load(sender As Object, e As EventArgs)
        Koneksi()
        ' The two fixed roles are the only values that can be stored in status_user. DropDownList
        ' blocks typed text, so ComboBox1.Text is either empty or one of these two.
        ComboBox1.Items.Add("Admin")
        ComboBox1.Items.Add("Operator")
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
        TampilData()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        OpenFileDialog1.Filter = "Gambar (*.jpg;*.png)|*.jpg;*.png"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Only the chosen file's path is kept. That path, not the image data, is what the save
            ' handler writes to the foto column.
            tbx_foto.Text = OpenFileDialog1.FileName
            PictureBox2.Load(tbx_foto.Text)
            PictureBox2.SizeMode = PictureBoxSizeMode.Zoom
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)
        ' Or evaluates all three checks. Any empty field stops the save before a connection is
        ' opened. An empty photo path is allowed.
        If tbx_username.Text = "" Or tbx_password.Text = "" Or ComboBox1.Text = "" Then
            MsgBox("Data belum lengkap!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Try
            Koneksi()
            Dim query As String = "INSERT INTO tbl_guru (username, password, status_user, foto) VALUES(?, ?, ?, ?)"
            ' ODBC binds the ? placeholders by position, so the parameter names are ignored. The
            ' four AddWithValue calls must stay in the column order of the INSERT.
            cmd = New OdbcCommand(query, conn)
            cmd.Parameters.AddWithValue("@username", tbx_username.Text)
            cmd.Parameters.AddWithValue("@password", HashPassword(tbx_password.Text))
            cmd.Parameters.AddWithValue("@status_user", ComboBox1.Text)
            cmd.Parameters.AddWithValue("@foto", tbx_foto.Text)
            cmd.ExecuteNonQuery()
            MsgBox("Data berhasil disimpan!", MsgBoxStyle.Information)
            Bersihkan()
            ' The form is cleared first and the grid reloaded afterward, so the new row appears in
            ' the unfiltered list.
            TampilData()
        Catch ex As Exception
            MsgBox("Gagal menyimpan data: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' A salted PBKDF2 (SHA-256) hash of the password: iterations, salt and hash, the last two in
    ''' Base64, joined by colons.
    ''' </summary>
    Private Function HashPassword(password As String) As String
        ' The salt is 16 random bytes and 100000 iterations are used. In Base64, the salt becomes
        ' 24 characters and the 32-byte hash becomes 44, giving a stored value of the form
        ' "100000:<24 chars>:<44 chars>".
        Using kdf As New Security.Cryptography.Rfc2898DeriveBytes(password, 16, 100000, Security.Cryptography.HashAlgorithmName.SHA256)
            Return kdf.IterationCount & ":" & Convert.ToBase64String(kdf.Salt) & ":" & Convert.ToBase64String(kdf.GetBytes(32))
        End Using
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Bersihkan()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)
        Bersihkan()
        MsgBox("Silakan isi data baru", MsgBoxStyle.Information)
    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs)
        ' Only shows a message. No row is removed.
        MsgBox("Fitur hapus dinonaktifkan. Hanya bisa tambah data.", MsgBoxStyle.Information)
    End Sub

    Private Sub tbx_username_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress keeps Enter from reaching the text box, so the key only moves focus
            ' to the next field in the chain.
            e.SuppressKeyPress = True
            tbx_password.Focus()
        End If
    End Sub

    Private Sub tbx_password_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            ComboBox1.Focus()
        End If
    End Sub

    Private Sub ComboBox1_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            tbx_foto.Focus()
        End If
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs)
        Try
            Koneksi()
            Dim adapter As New OdbcDataAdapter("SELECT * FROM tbl_guru WHERE username LIKE ?", conn)
            ' The keyword is wrapped in % on both sides, so it matches anywhere in the username.
            ' For example, "adi" matches "nadia". Empty search text gives "%%", which matches
            ' every non-null username.
            adapter.SelectCommand.Parameters.AddWithValue("@keyword", "%" & txtCari.Text & "%")
            Dim dt As New DataTable()
            adapter.Fill(dt)

            DataGridView1.DataSource = dt
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            MsgBox("Terjadi kesalahan saat pencarian: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)
        ' passwordVisible tracks the current state, so each click flips the masking and the button
        ' symbol together.
        If passwordVisible Then
            tbx_password.UseSystemPasswordChar = True
            passwordVisible = False
            Button7.Text = "👁"
        Else
            tbx_password.UseSystemPasswordChar = False
            passwordVisible = True
            Button7.Text = "🚫"
        End If
    End Sub

End Class
End Namespace
