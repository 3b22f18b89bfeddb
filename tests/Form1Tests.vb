' Form1's jobs, through Form1 as Main creates it, against the SQL Server stand-in that .ci/run starts.
Public Class Form1Tests
    ''' <summary>
    ''' Read from the application's config; Banks and Execute each open their own connection with
    ''' it, so no connection stays open between steps.
    ''' </summary>
    ReadOnly connection As String = ConfigurationManager.ConnectionStrings("quatezo").ConnectionString

    ' Runs a step of Form1's, closing each message box that it opens.
    Private Shared Sub Answering(action As Action)
        ' Each tick runs on the UI thread. A modal message box keeps pumping messages, so ticks
        ' still fire while it is open, and closing the box lets the action return.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   ' ToArray copies the list first, because closing a box changes
                                   ' Application.OpenForms while it is being enumerated.
                                   For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToArray()
                                       box.Close()
                                   Next
                               End Sub
            t.Start()
            ' The action runs synchronously. Once it returns, Using disposes the timer, so a box
            ' that opens later stays open.
            action()
        End Using
    End Sub

    Private Shared Function Shown() As Form1
        Dim form As New Form1
        ' Showing runs Form1's load, which may open a message box.
        Answering(AddressOf form.Show)
        Return form
    End Function

    Private Shared Sub Click(form As Form, button As String)
        ' The button is looked up by name among the form's top-level controls only.
        Answering(AddressOf CType(form.Controls(button), Button).PerformClick)
    End Sub

    Private Function Banks() As DataTable
        Dim table As New DataTable
        Call New SqlDataAdapter("SELECT * FROM Bank", connection).Fill(table)
        Return table
    End Function

    Private Function EnglishNames() As String()
        ' Results come in the server's row order. Tests compare whole arrays, so they rely on that
        ' order being the same on every call.
        Return Banks().Rows.Cast(Of DataRow)().Select(Function(row) row("bankname_e").ToString()).ToArray()
    End Function

    ' Runs sql on the database with values as its parameters @p0, @p1, ...
    Private Sub Execute(sql As String, ParamArray values() As Object)
        Using db As New SqlConnection(connection), cmd As New SqlCommand(sql, db)
            For i = 0 To values.Length - 1
                ' Each value becomes @p0, @p1 and so on, by position. DBNull.Value is sent as SQL
                ' NULL.
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            db.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Sub AssertShows(form As Form, bank As DataRow)
        Assert.Equal(bank("bankname_e"), form.Controls("txtBankName_e").Text)
        Assert.Equal(bank("bankname_a"), form.Controls("txtBankName_a").Text)
    End Sub

    ' Read-only mode: both name boxes read-only and Add enabled; edit mode is the opposite.
    Private Shared Sub AssertReadOnly(form As Form, expected As Boolean)
        Assert.Equal(expected, CType(form.Controls("txtBankName_e"), TextBox).ReadOnly)
        Assert.Equal(expected, CType(form.Controls("txtBankName_a"), TextBox).ReadOnly)
        Assert.Equal(expected, form.Controls("btnAdd").Enabled)
    End Sub

    <Fact>
    Sub StartShowsTheFirstBankReadOnly()
        Dim form = Shown()
        ' Needs at least one bank. Otherwise Rows(0) throws.
        AssertShows(form, Banks().Rows(0))
        AssertReadOnly(form, True)
        form.Close()
    End Sub

    <Fact>
    Sub NoBanksShowNoneAndSaveNothing()
        ' The rows are copied before the delete, so the Finally block can put them back even if an
        ' assert fails.
        Dim saved = Banks()
        Execute("DELETE FROM Bank")
        Try
            Dim form = Shown()
            Assert.Equal("", form.Controls("txtBankName_e").Text)
            Click(form, "btnAdd")
            Click(form, "btnSave")
            Assert.Empty(EnglishNames())
            form.Close()
        Finally
            For Each bank As DataRow In saved.Rows
                ' ItemArray fills the three placeholders in column order, which matches a Bank
                ' table with three columns.
                Execute("INSERT INTO Bank VALUES (@p0, @p1, @p2)", bank.ItemArray)
            Next
        End Try
    End Sub

    <Fact>
    Sub NullNameShowsEmpty()
        Dim bank = Banks().Rows(0)
        Execute("UPDATE Bank SET bankname_a = @p0 WHERE bankid = @p1", DBNull.Value, bank("bankid"))
        Try
            Dim form = Shown()
            Assert.Equal("", form.Controls("txtBankName_a").Text)
            form.Close()
        Finally
            Execute("UPDATE Bank SET bankname_a = @p0 WHERE bankid = @p1", bank("bankname_a"), bank("bankid"))
        End Try
    End Sub

    <Fact>
    Sub SelectShowsTheChosenBank()
        ' Needs two banks. Combo index 1 is expected to be table row 1, so both must list banks in
        ' the same order.
        Dim form = Shown(), bank = Banks().Rows(1), list = CType(form.Controls("cbSelect"), ComboBox)
        list.SelectedIndex = 1
        Assert.Equal(bank("bankname_e"), list.Text)
        AssertShows(form, bank)
        form.Close()
    End Sub

    <Fact>
    Sub AddTurnsEditModeOn()
        Dim form = Shown()
        Click(form, "btnAdd")
        AssertReadOnly(form, False)
        form.Close()
    End Sub

    <Fact>
    Sub SaveWritesTheEnglishNameOfTheChosenBankOnly()
        Dim bank = Banks().Rows(1), expected = EnglishNames(), form = Shown()
        ' Only the second name should change. For example, with names A, B, C, the expected result
        ' is A, "Saved Bank", C.
        expected(1) = "Saved Bank"
        Try
            CType(form.Controls("cbSelect"), ComboBox).SelectedIndex = 1
            Click(form, "btnAdd")
            form.Controls("txtBankName_e").Text = "Saved Bank"
            Click(form, "btnSave")
            Assert.Equal(expected, EnglishNames())
            ' A successful save also switches the form back to read-only mode.
            AssertReadOnly(form, True)
            form.Close()
        Finally
            Execute("UPDATE Bank SET bankname_e = @p0 WHERE bankid = @p1", bank("bankname_e"), bank("bankid"))
        End Try
    End Sub

    <Fact>
    Sub SaveInReadOnlyModeWritesNothing()
        Dim expected = EnglishNames(), form = Shown()
        ' The text is changed without pressing Add first.
        form.Controls("txtBankName_e").Text = "Not Saved"
        Click(form, "btnSave")
        Assert.Equal(expected, EnglishNames())
        form.Close()
    End Sub

    <Fact>
    Sub ExitClosesTheForm()
        Dim form = Shown()
        Click(form, "btnExit")
        ' Closing a form shown modelessly disposes it, so IsDisposed shows that Exit closed the
        ' form.
        Assert.True(form.IsDisposed)
    End Sub
End Class
