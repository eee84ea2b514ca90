Imports System.Data.Odbc

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: answering the dialogs that a job shows, finding a form's controls,
''' raising their events and reading the database directly.
''' </summary>
Friend Module Helpers

    ''' <summary>
    ''' Runs act and answers every modal dialog it shows: types fileName into a file dialog's name
    ''' box, then clicks the button with the given text. A WinForms timer ticks inside the dialog's
    ''' modal loop. Returns the texts of the message boxes, read from Mono's MessageBoxForm.
    ''' </summary>
    Function Answer(act As Action, button As String, Optional fileName As String = Nothing) As List(Of String)
        Dim shown As New List(Of String)
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                    Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    If text IsNot Nothing Then shown.Add(CStr(text.GetValue(dialog)))
                    If fileName IsNot Nothing Then dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = fileName
                    dialog.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                Next
            End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Dispose()
        End Try
        Return shown
    End Function

    Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Raises a control's event the way its protected On... method does.</summary>
    Sub Raise(control As Control, method As String, e As EventArgs)
        control.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, {e})
    End Sub

    Function Query(database As String, sql As String, ParamArray values As Object()) As DataTable
        Using conn As New OdbcConnection(Configuration.ConfigurationManager.ConnectionStrings(database).ConnectionString),
              adapter As New OdbcDataAdapter(sql, conn)
            For Each value In values
                adapter.SelectCommand.Parameters.AddWithValue("?", value)
            Next
            Dim dt As New DataTable()
            adapter.Fill(dt)
            Return dt
        End Using
    End Function

End Module
