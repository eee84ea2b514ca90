''' <summary>Form7 as the program opens it, on the real persiapanukk database.</summary>
Public Class Form7Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds this class anew for each test, so every test gets its own freshly opened form
    ''' and its own constructor and Dispose cleanup.
    ''' </summary>
    Private ReadOnly form As New DraveVik.Form7()

    ''' <summary>
    ''' Rows left by an earlier run are removed before the form is shown, so its first grid load
    ''' matches the table. In LIKE the underscore matches any one character, so the pattern takes
    ''' every username of "test", one character and anything after.
    ''' </summary>
    Public Sub New()
        Query("persiapanukk", "DELETE FROM tbl_guru WHERE username LIKE 'test_%'")
        form.Show()
    End Sub

    ''' <summary>
    ''' Runs after every test and deletes whatever rows that test inserted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        Query("persiapanukk", "DELETE FROM tbl_guru WHERE username LIKE 'test_%'")
    End Sub

    Private Function Grid() As DataGridView
        Return Find(Of DataGridView)(form, "DataGridView1")
    End Function

    Private Sub Click(name As String)
        Find(Of Button)(form, name).PerformClick()
    End Sub

    ''' <summary>
    ''' role is an index into ComboBox1's items, Admin then Operator, so 1 picks Operator and -1
    ''' leaves no role chosen.
    ''' </summary>
    Private Sub Fill(username As String, password As String, role As Integer)
        Find(Of TextBox)(form, "tbx_username").Text = username
        Find(Of TextBox)(form, "tbx_password").Text = password
        Find(Of ComboBox)(form, "ComboBox1").SelectedIndex = role
    End Sub

    <Fact>
    Public Sub OpeningListsTheUsersAndTheRoles()
        Dim role = Find(Of ComboBox)(form, "ComboBox1")
        Assert.Equal({"Admin", "Operator"}, role.Items.Cast(Of String)())
        Assert.Equal(ComboBoxStyle.DropDownList, role.DropDownStyle)
        ' The grid's bound table must hold as many rows as a direct query of tbl_guru.
        Assert.Equal(Query("persiapanukk", "SELECT * FROM tbl_guru").Rows.Count, CType(Grid().DataSource, DataTable).Rows.Count)
    End Sub

    <Fact>
    Public Sub ChoosingAPhotoShowsItZoomed()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "test_photo.png")
        Using bmp As New Drawing.Bitmap(4, 3)
            bmp.Save(path, Drawing.Imaging.ImageFormat.Png)
        End Using
        ' Answer types the path into the file dialog and clicks Open. Checking the image width of
        ' 4 against the 4 by 3 bitmap shows that the chosen file was loaded.
        Answer(Sub() Click("Button1"), "Open", path)
        Assert.Equal(path, Find(Of TextBox)(form, "tbx_foto").Text)
        Dim picture = Find(Of PictureBox)(form, "PictureBox2")
        Assert.Equal(4, picture.Image.Width)
        Assert.Equal(PictureBoxSizeMode.Zoom, picture.SizeMode)
    End Sub

    <Fact>
    Public Sub SavingInsertsTheUserAndClears()
        Fill("test_ani", "rahasia", 1)
        Find(Of TextBox)(form, "tbx_foto").Text = "/tmp/ani.png"
        Assert.Equal({"Data berhasil disimpan!"}, Answer(Sub() Click("Button5"), "OK"))
        Dim row = Query("persiapanukk", "SELECT * FROM tbl_guru WHERE username = 'test_ani'").Rows.Cast(Of DataRow)().Single()
        Assert.Equal({"test_ani", "Operator", "/tmp/ani.png"}, {row("username"), row("status_user"), row("foto")})
        ' The password column holds "iterations:salt:hash", with salt and hash in Base64. Deriving
        ' 32 bytes with PBKDF2 and SHA-256 from "rahasia", that salt and that count must give the
        ' stored hash.
        Dim stored = CStr(row("password")).Split(":"c)
        Using kdf As New Security.Cryptography.Rfc2898DeriveBytes("rahasia", Convert.FromBase64String(stored(1)), CInt(stored(0)), Security.Cryptography.HashAlgorithmName.SHA256)
            Assert.Equal(stored(2), Convert.ToBase64String(kdf.GetBytes(32)))
        End Using
        Assert.Equal("", Find(Of TextBox)(form, "tbx_username").Text)
        Assert.Contains(CType(Grid().DataSource, DataTable).Rows.Cast(Of DataRow)(), Function(r) CStr(r("username")) = "test_ani")
    End Sub

    <Fact>
    Public Sub SavingWithAnEmptyFieldIsRefused()
        ' An index of -1 leaves the role empty, so the save is refused, no row is written and the
        ' typed username stays in place.
        Fill("test_budi", "rahasia", -1)
        Assert.Equal({"Data belum lengkap!"}, Answer(Sub() Click("Button5"), "OK"))
        Assert.Equal(0, Query("persiapanukk", "SELECT * FROM tbl_guru WHERE username = 'test_budi'").Rows.Count)
        Assert.Equal("test_budi", Find(Of TextBox)(form, "tbx_username").Text)
    End Sub

    <Fact>
    Public Sub ClearingEmptiesTheFields()
        Fill("test_cici", "rahasia", 0)
        Find(Of TextBox)(form, "tbx_foto").Text = "/tmp/cici.png"
        Click("Button2")
        ' The three texts are joined, so a single comparison with "" proves all of them are empty.
        Assert.Equal("", Find(Of TextBox)(form, "tbx_username").Text & Find(Of TextBox)(form, "tbx_password").Text & Find(Of TextBox)(form, "tbx_foto").Text)
        Assert.Equal(-1, Find(Of ComboBox)(form, "ComboBox1").SelectedIndex)
    End Sub

    <Fact>
    Public Sub NewEntryClearsAndAsks()
        Fill("test_dedi", "rahasia", 0)
        Assert.Equal({"Silakan isi data baru"}, Answer(Sub() Click("Button4"), "OK"))
        Assert.Equal("", Find(Of TextBox)(form, "tbx_username").Text)
    End Sub

    <Fact>
    Public Sub DeletingIsTurnedOff()
        Dim rows = Query("persiapanukk", "SELECT * FROM tbl_guru").Rows.Count
        ' The delete button only shows its message, and the table keeps the row count read before
        ' the click.
        Assert.Equal({"Fitur hapus dinonaktifkan. Hanya bisa tambah data."}, Answer(Sub() Click("Button6"), "OK"))
        Assert.Equal(rows, Query("persiapanukk", "SELECT * FROM tbl_guru").Rows.Count)
    End Sub

    <Fact>
    Public Sub EnterMovesToTheNextField()
        Dim order As Control() = {Find(Of TextBox)(form, "tbx_username"), Find(Of TextBox)(form, "tbx_password"),
                                  Find(Of ComboBox)(form, "ComboBox1"), Find(Of TextBox)(form, "tbx_foto")}
        ' Only the first three fields are pressed. tbx_foto is checked just as the control that
        ' Enter moves to from ComboBox1.
        For i = 0 To 2
            Dim e As New KeyEventArgs(Keys.Enter)
            ' Raise calls the protected OnKeyDown, which fires KeyDown as a real key press would.
            ' The form's handler must set SuppressKeyPress and move the focus on.
            Raise(order(i), "OnKeyDown", e)
            Assert.True(e.SuppressKeyPress)
            Assert.Same(order(i + 1), form.ActiveControl)
        Next
    End Sub

    <Fact>
    Public Sub SearchShowsTheMatchingUsers()
        ' Three users are inserted, and the search text "test_ek" must list test_eko and test_eka
        ' in that order, but not test_fajar.
        Query("persiapanukk", "INSERT INTO tbl_guru (username, password, status_user, foto) VALUES ('test_eko', 'x', 'Admin', ''), ('test_eka', 'x', 'Admin', ''), ('test_fajar', 'x', 'Admin', '')")
        Find(Of TextBox)(form, "txtCari").Text = "test_ek"
        Click("Button3")
        Assert.Equal({"test_eko", "test_eka"}, CType(Grid().DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("username"))))
    End Sub

    <Fact>
    Public Sub TheEyeShowsAndHidesThePassword()
        Dim password = Find(Of TextBox)(form, "tbx_password")
        Dim eye = Find(Of Button)(form, "Button7")
        ' The password starts masked. Each click of the eye toggles the masking and swaps the
        ' button's text between the two symbols.
        Assert.True(password.UseSystemPasswordChar)
        eye.PerformClick()
        Assert.False(password.UseSystemPasswordChar)
        Assert.Equal("🚫", eye.Text)
        eye.PerformClick()
        Assert.True(password.UseSystemPasswordChar)
        Assert.Equal("👁", eye.Text)
        Assert.Equal("Cari", Find(Of Button)(form, "Button3").Text)
    End Sub

End Class
