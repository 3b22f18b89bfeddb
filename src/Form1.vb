Imports System.Data.SqlClient
Public Class Form1
    Dim pbbolReadOnly As Boolean = False
    Dim myDA As New SqlDataAdapter("SELECT * FROM Bank", ConfigurationManager.ConnectionStrings("quatezo").ConnectionString)
    Dim myDS As New DataSet
    Dim myDR As DataRow

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The update command reuses the select command's connection and writes back only the
        ' bankname_e column, matched on bankid; each parameter takes its value from the same-named
        ' column of the changed row.
        myDA.UpdateCommand = New SqlCommand("UPDATE Bank SET bankname_e = @bankname_e WHERE bankid = @bankid", myDA.SelectCommand.Connection)
        myDA.UpdateCommand.Parameters.Add("@bankname_e", SqlDbType.NVarChar, 30, "bankname_e")
        myDA.UpdateCommand.Parameters.Add("@bankid", SqlDbType.Int, 0, "bankid")
    End Sub

    Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MyFormStandard sets the read-only flag that MyDisableEnable copies to the text boxes, so
        ' this order matters.
        MyFormStandard()
        MyDisableEnable()
        MySetLength()

        myDA.Fill(myDS, "Bank")
        MessageBox.Show(myDS.Tables.Count)
        For Each myDR In myDS.Tables("Bank").Rows
        Next
        ' After the loop myDR is the last row, or Nothing on an empty table; the form shows the first.
        If myDR Is Nothing Then Exit Sub
        myDR = myDR.Table.Rows(0)
        cbSelect.DisplayMember = "bankname_e"
        ' DisplayMember is set before DataSource so the list shows English names as soon as it
        ' binds; binding can raise SelectedIndexChanged, which refills the text boxes from the
        ' selected row.
        cbSelect.DataSource = myDS.Tables("Bank")
        ' A NULL name shows as empty.
        txtBankName_a.Text = Trim(myDR("bankname_a").ToString())
        txtBankName_e.Text = Trim(myDR("bankname_e").ToString())

    End Sub

    Private Sub cbSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelect.SelectedIndexChanged
        ' The combo's index is used as a row position, which matches because the combo is bound to
        ' this same table.
        myDR = myDS.Tables("Bank").Rows(cbSelect.SelectedIndex)
        txtBankName_a.Text = Trim(myDR("bankname_a").ToString())
        txtBankName_e.Text = Trim(myDR("bankname_e").ToString())
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Clearing the flag unlocks both text boxes and disables Add, so Add stays off until
        ' MyFormStandard turns it back on.
        pbbolReadOnly = False
        MyDisableEnable()
        btnAdd.Enabled = pbbolReadOnly
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Resets to browsing mode: the flag becomes True and Add is enabled again.
    ''' </summary>
    Private Sub MyFormStandard()
        StartPosition = FormStartPosition.CenterParent
        cbSelect.Focus()
        pbbolReadOnly = True
        btnAdd.Enabled = pbbolReadOnly

    End Sub
    Private Sub MyDisableEnable()
        txtBankName_e.ReadOnly = pbbolReadOnly
        txtBankName_a.ReadOnly = pbbolReadOnly
    End Sub
    Private Sub MySetLength()
        ' The 30-character limits match the 30-character size given to the @bankname_e parameter.
        cbSelect.MaxLength = 30
        txtBankName_e.MaxLength = 30
        txtBankName_a.MaxLength = 30
        cbSelect.MaxLength = 30
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Saving happens only in edit mode and only when a current row exists.
        If pbbolReadOnly = False And myDR IsNot Nothing Then
            MsgBox("test")
            myDR.BeginEdit()
            MsgBox(txtBankName_e.Text)
            myDR("bankname_e") = txtBankName_e.Text
            myDR.EndEdit()


            ' Update sends only rows changed since the last fill or save through UpdateCommand,
            ' then marks them unchanged.
            myDA.Update(myDS, "bank")

            MsgBox(myDR("bankname_e"))
        End If

        ' Every save ends back in read-only mode.
        MyFormStandard()
        MyDisableEnable()

    End Sub


End Class
