<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class build
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lst_tables = New System.Windows.Forms.ListBox
        Me.chk_fields = New System.Windows.Forms.CheckedListBox
        Me.q_name = New System.Windows.Forms.TextBox
        Me.q_text = New System.Windows.Forms.TextBox
        Me.btn_save = New System.Windows.Forms.Button
        Me.btn_back = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Tables"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Fields"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 190)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Query name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 217)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Query Syntax"
        '
        'lst_tables
        '
        Me.lst_tables.BackColor = System.Drawing.SystemColors.Window
        Me.lst_tables.ForeColor = System.Drawing.Color.Navy
        Me.lst_tables.Location = New System.Drawing.Point(15, 28)
        Me.lst_tables.Name = "lst_tables"
        Me.lst_tables.Size = New System.Drawing.Size(170, 150)
        Me.lst_tables.TabIndex = 0
        '
        'chk_fields
        '
        Me.chk_fields.CheckOnClick = True
        Me.chk_fields.BackColor = System.Drawing.SystemColors.Window
        Me.chk_fields.ForeColor = System.Drawing.Color.Navy
        Me.chk_fields.Location = New System.Drawing.Point(200, 28)
        Me.chk_fields.Name = "chk_fields"
        Me.chk_fields.Size = New System.Drawing.Size(348, 150)
        Me.chk_fields.TabIndex = 1
        '
        'q_name
        '
        Me.q_name.ForeColor = System.Drawing.Color.Navy
        Me.q_name.Location = New System.Drawing.Point(136, 188)
        Me.q_name.Name = "q_name"
        Me.q_name.Size = New System.Drawing.Size(412, 20)
        Me.q_name.TabIndex = 2
        '
        'q_text
        '
        Me.q_text.ForeColor = System.Drawing.Color.Navy
        Me.q_text.Location = New System.Drawing.Point(136, 215)
        Me.q_text.Multiline = True
        Me.q_text.Name = "q_text"
        Me.q_text.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.q_text.Size = New System.Drawing.Size(412, 96)
        Me.q_text.TabIndex = 3
        '
        'btn_save
        '
        Me.btn_save.BackColor = System.Drawing.SystemColors.Control
        Me.btn_save.Location = New System.Drawing.Point(600, 30)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(80, 32)
        Me.btn_save.TabIndex = 4
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = False
        '
        'btn_back
        '
        Me.btn_back.BackColor = System.Drawing.SystemColors.Control
        Me.btn_back.Location = New System.Drawing.Point(600, 324)
        Me.btn_back.Name = "btn_back"
        Me.btn_back.Size = New System.Drawing.Size(80, 32)
        Me.btn_back.TabIndex = 5
        Me.btn_back.Text = "Back"
        Me.btn_back.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lst_tables)
        Me.Panel1.Controls.Add(Me.chk_fields)
        Me.Panel1.Controls.Add(Me.q_name)
        Me.Panel1.Controls.Add(Me.q_text)
        Me.Panel1.Location = New System.Drawing.Point(12, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(575, 325)
        '
        'build
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(694, 388)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.btn_back)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "build"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Build Query"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lst_tables As System.Windows.Forms.ListBox
    Friend WithEvents chk_fields As System.Windows.Forms.CheckedListBox
    Friend WithEvents q_name As System.Windows.Forms.TextBox
    Friend WithEvents q_text As System.Windows.Forms.TextBox
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_back As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
