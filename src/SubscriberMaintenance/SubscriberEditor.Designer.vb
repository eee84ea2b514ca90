Namespace SubscriberMaintenance
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SubscriberEditor
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents UndoButton As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.DGV1 = New System.Windows.Forms.DataGridView()
        Me.DGV2 = New System.Windows.Forms.DataGridView()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'DGV1
        '
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.Columns.Add("FK01", "FK01")
        Me.DGV1.Columns.Add("FK10", "FK10")
        Me.DGV1.Columns.Add("FK09", "FK09")
        Me.DGV1.Columns.Add("FK63", "FK63")
        Me.DGV1.Columns.Add("FK83", "FK83")
        Me.DGV1.Location = New System.Drawing.Point(12, 12)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.ReadOnly = True
        Me.DGV1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV1.Size = New System.Drawing.Size(560, 420)
        '
        'DGV2
        '
        Me.DGV2.AllowUserToAddRows = False
        Me.DGV2.Columns.Add("Id", "Id")
        Me.DGV2.Columns.Add("Name", "Name")
        Me.DGV2.Columns.Add("Val", "Val")
        Me.DGV2.Columns(0).ReadOnly = True
        Me.DGV2.Columns(1).ReadOnly = True
        Me.DGV2.Location = New System.Drawing.Point(584, 12)
        Me.DGV2.Name = "DGV2"
        Me.DGV2.Size = New System.Drawing.Size(400, 420)
        '
        'NewButton
        '
        Me.NewButton.Location = New System.Drawing.Point(584, 444)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(94, 28)
        Me.NewButton.Text = "新規"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(686, 444)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(94, 28)
        Me.SaveButton.Text = "保存"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(788, 444)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(94, 28)
        Me.DeleteButton.Text = "削除"
        '
        'UndoButton
        '
        Me.UndoButton.Location = New System.Drawing.Point(890, 444)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(94, 28)
        Me.UndoButton.Text = "元に戻す"
        '
        'SubscriberEditor
        '
        Me.ClientSize = New System.Drawing.Size(996, 484)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.DGV1, Me.DGV2, Me.NewButton, Me.SaveButton, Me.DeleteButton, Me.UndoButton})
        Me.Name = "SubscriberEditor"
        Me.Text = "加入者情報メンテナンス"
        AddHandler Me.Load, AddressOf Me.Editor_Load
        AddHandler Me.DGV1.CellClick, AddressOf Me.DGV1_CellClick
        AddHandler Me.NewButton.Click, AddressOf Me.NewButton_Click
        AddHandler Me.SaveButton.Click, AddressOf Me.SaveButton_Click
        AddHandler Me.DeleteButton.Click, AddressOf Me.DeleteButton_Click
        AddHandler Me.UndoButton.Click, AddressOf Me.UndoButton_Click
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
