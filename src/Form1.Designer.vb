Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSelect = New System.Windows.Forms.Label
        Me.txtBankName_e = New System.Windows.Forms.TextBox
        Me.txtBankName_a = New System.Windows.Forms.TextBox
        Me.lblBankName_a = New System.Windows.Forms.Label
        Me.lblBankName_e = New System.Windows.Forms.Label
        Me.cbSelect = New System.Windows.Forms.ComboBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblSelect
        '
        Me.lblSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblSelect.Location = New System.Drawing.Point(8, 8)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(128, 24)
        Me.lblSelect.TabIndex = 15
        Me.lblSelect.Text = "Select Bank"
        '
        'txtBankName_e
        '
        Me.txtBankName_e.Location = New System.Drawing.Point(136, 32)
        Me.txtBankName_e.Name = "txtBankName_e"
        Me.txtBankName_e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBankName_e.Size = New System.Drawing.Size(208, 20)
        Me.txtBankName_e.TabIndex = 11
        Me.txtBankName_e.Text = ""
        '
        'txtBankName_a
        '
        Me.txtBankName_a.Location = New System.Drawing.Point(136, 56)
        Me.txtBankName_a.Name = "txtBankName_a"
        Me.txtBankName_a.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBankName_a.Size = New System.Drawing.Size(208, 20)
        Me.txtBankName_a.TabIndex = 12
        Me.txtBankName_a.Text = ""
        '
        'lblBankName_a
        '
        Me.lblBankName_a.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblBankName_a.Location = New System.Drawing.Point(8, 56)
        Me.lblBankName_a.Name = "lblBankName_a"
        Me.lblBankName_a.Size = New System.Drawing.Size(128, 23)
        Me.lblBankName_a.TabIndex = 14
        Me.lblBankName_a.Text = "Bank  Arabic Name"
        '
        'lblBankName_e
        '
        Me.lblBankName_e.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblBankName_e.Location = New System.Drawing.Point(8, 32)
        Me.lblBankName_e.Name = "lblBankName_e"
        Me.lblBankName_e.Size = New System.Drawing.Size(128, 23)
        Me.lblBankName_e.TabIndex = 13
        Me.lblBankName_e.Text = "Bank English Name"
        '
        'cbSelect
        '
        Me.cbSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cbSelect.Location = New System.Drawing.Point(136, 8)
        Me.cbSelect.Name = "cbSelect"
        Me.cbSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbSelect.Size = New System.Drawing.Size(208, 21)
        Me.cbSelect.TabIndex = 10
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnExit.Location = New System.Drawing.Point(84, 96)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(56, 45)
        Me.btnExit.TabIndex = 57
        Me.btnExit.Text = "Exit"
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAdd.Location = New System.Drawing.Point(148, 96)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(56, 45)
        Me.btnAdd.TabIndex = 58
        Me.btnAdd.Text = "Add"
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(212, 96)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(56, 45)
        Me.btnSave.TabIndex = 59
        Me.btnSave.Text = "Save"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(352, 157)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnExit, Me.btnAdd, Me.btnSave, Me.lblSelect, Me.txtBankName_e, Me.txtBankName_a, Me.lblBankName_a, Me.lblBankName_e, Me.cbSelect})
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cbSelect As System.Windows.Forms.ComboBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents lblBankName_e As System.Windows.Forms.Label
    Friend WithEvents txtBankName_e As System.Windows.Forms.TextBox
    Friend WithEvents lblBankName_a As System.Windows.Forms.Label
    Friend WithEvents txtBankName_a As System.Windows.Forms.TextBox
End Class
