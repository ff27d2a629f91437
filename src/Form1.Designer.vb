<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btn_build = New System.Windows.Forms.Button()
        Me.btn_run = New System.Windows.Forms.Button()
        Me.btn_del = New System.Windows.Forms.Button()
        Me.btn_exit = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_modify = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout
        Me.SuspendLayout
        '
        'btn_build
        '
        Me.btn_build.BackColor = System.Drawing.SystemColors.Control
        Me.btn_build.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_build.ForeColor = System.Drawing.Color.Navy
        Me.btn_build.Location = New System.Drawing.Point(600, 30)
        Me.btn_build.Name = "btn_build"
        Me.btn_build.Size = New System.Drawing.Size(80, 30)
        Me.btn_build.TabIndex = 0
        Me.btn_build.Text = "Build Query"
        Me.btn_build.UseVisualStyleBackColor = false
        '
        'btn_run
        '
        Me.btn_run.BackColor = System.Drawing.SystemColors.Control
        Me.btn_run.Enabled = false
        Me.btn_run.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_run.ForeColor = System.Drawing.Color.Navy
        Me.btn_run.Location = New System.Drawing.Point(600, 70)
        Me.btn_run.Name = "btn_run"
        Me.btn_run.Size = New System.Drawing.Size(80, 30)
        Me.btn_run.TabIndex = 1
        Me.btn_run.Text = "Run Query "
        Me.btn_run.UseVisualStyleBackColor = false
        '
        'btn_del
        '
        Me.btn_del.BackColor = System.Drawing.SystemColors.Control
        Me.btn_del.Enabled = false
        Me.btn_del.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_del.ForeColor = System.Drawing.Color.Navy
        Me.btn_del.Location = New System.Drawing.Point(600, 110)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(80, 30)
        Me.btn_del.TabIndex = 2
        Me.btn_del.Text = "Delete "
        Me.btn_del.UseVisualStyleBackColor = false
        '
        'btn_exit
        '
        Me.btn_exit.BackColor = System.Drawing.SystemColors.Control
        Me.btn_exit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_exit.ForeColor = System.Drawing.Color.Navy
        Me.btn_exit.Location = New System.Drawing.Point(600, 325)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(80, 30)
        Me.btn_exit.TabIndex = 3
        Me.btn_exit.Text = "Exit "
        Me.btn_exit.UseVisualStyleBackColor = false
        '
        'ListView1
        '
        Me.ListView1.AllowColumnReorder = true
        Me.ListView1.ForeColor = System.Drawing.Color.Navy
        Me.ListView1.FullRowSelect = true
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.Location = New System.Drawing.Point(3, 3)
        Me.ListView1.MultiSelect = false
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(568, 318)
        Me.ListView1.TabIndex = 4
        Me.ListView1.UseCompatibleStateImageBehavior = false
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ListView1)
        Me.Panel1.Location = New System.Drawing.Point(12, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(575, 325)
        Me.Panel1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 14)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Select query "
        '
        'btn_modify
        '
        Me.btn_modify.BackColor = System.Drawing.SystemColors.Control
        Me.btn_modify.Enabled = false
        Me.btn_modify.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_modify.ForeColor = System.Drawing.Color.Navy
        Me.btn_modify.Location = New System.Drawing.Point(600, 150)
        Me.btn_modify.Name = "btn_modify"
        Me.btn_modify.Size = New System.Drawing.Size(80, 30)
        Me.btn_modify.TabIndex = 7
        Me.btn_modify.Text = "Modify"
        Me.btn_modify.UseVisualStyleBackColor = false
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(175,Byte),Integer), CType(CType(180,Byte),Integer), CType(CType(210,Byte),Integer))
        Me.ClientSize = New System.Drawing.Size(694, 388)
        Me.Controls.Add(Me.btn_modify)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn_exit)
        Me.Controls.Add(Me.btn_del)
        Me.Controls.Add(Me.btn_run)
        Me.Controls.Add(Me.btn_build)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Query Builder "
        Me.Panel1.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btn_build As System.Windows.Forms.Button
    Friend WithEvents btn_run As System.Windows.Forms.Button
    Friend WithEvents btn_del As System.Windows.Forms.Button
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_modify As System.Windows.Forms.Button

End Class
