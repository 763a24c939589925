Partial Class _STL2PD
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
    Friend WithEvents gbrTrans As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnStruc As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEquip As System.Windows.Forms.RadioButton
    Friend WithEvents txtScale As System.Windows.Forms.TextBox
    Friend WithEvents lblScal As System.Windows.Forms.Label
    Friend WithEvents cmbUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnMac As System.Windows.Forms.Button
    Friend WithEvents btnStl As System.Windows.Forms.Button
    Friend WithEvents txtMacFile As System.Windows.Forms.TextBox
    Friend WithEvents txtStlFile As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_STL2PD))
        Me.gbrTrans = New System.Windows.Forms.GroupBox()
        Me.rbtnStruc = New System.Windows.Forms.RadioButton()
        Me.rbtnEquip = New System.Windows.Forms.RadioButton()
        Me.txtScale = New System.Windows.Forms.TextBox()
        Me.lblScal = New System.Windows.Forms.Label()
        Me.cmbUnits = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnMac = New System.Windows.Forms.Button()
        Me.btnStl = New System.Windows.Forms.Button()
        Me.txtMacFile = New System.Windows.Forms.TextBox()
        Me.txtStlFile = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gbrTrans.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbrTrans
        '
        Me.gbrTrans.Controls.Add(Me.rbtnStruc)
        Me.gbrTrans.Controls.Add(Me.rbtnEquip)
        Me.gbrTrans.Location = New System.Drawing.Point(8, 48)
        Me.gbrTrans.Name = "gbrTrans"
        Me.gbrTrans.Size = New System.Drawing.Size(312, 48)
        Me.gbrTrans.TabIndex = 30
        Me.gbrTrans.TabStop = False
        Me.gbrTrans.Text = "Transfer as   "
        '
        'rbtnStruc
        '
        Me.rbtnStruc.Location = New System.Drawing.Point(237, 16)
        Me.rbtnStruc.Name = "rbtnStruc"
        Me.rbtnStruc.Size = New System.Drawing.Size(69, 24)
        Me.rbtnStruc.TabIndex = 1
        Me.rbtnStruc.Text = "Structure"
        '
        'rbtnEquip
        '
        Me.rbtnEquip.Checked = True
        Me.rbtnEquip.Location = New System.Drawing.Point(8, 16)
        Me.rbtnEquip.Name = "rbtnEquip"
        Me.rbtnEquip.Size = New System.Drawing.Size(104, 24)
        Me.rbtnEquip.TabIndex = 3
        Me.rbtnEquip.TabStop = True
        Me.rbtnEquip.Text = "Equipment"
        '
        'txtScale
        '
        Me.txtScale.Location = New System.Drawing.Point(264, 18)
        Me.txtScale.Name = "txtScale"
        Me.txtScale.Size = New System.Drawing.Size(56, 20)
        Me.txtScale.TabIndex = 29
        Me.txtScale.Text = "1"
        '
        'lblScal
        '
        Me.lblScal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScal.Location = New System.Drawing.Point(215, 18)
        Me.lblScal.Name = "lblScal"
        Me.lblScal.Size = New System.Drawing.Size(48, 24)
        Me.lblScal.TabIndex = 28
        Me.lblScal.Text = "Scale :"
        '
        'cmbUnits
        '
        Me.cmbUnits.Items.AddRange(New Object() {"MM", "IN"})
        Me.cmbUnits.Location = New System.Drawing.Point(59, 16)
        Me.cmbUnits.MaxDropDownItems = 2
        Me.cmbUnits.MaxLength = 3
        Me.cmbUnits.Name = "cmbUnits"
        Me.cmbUnits.Size = New System.Drawing.Size(56, 21)
        Me.cmbUnits.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 24)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Units"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 20)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Output File"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 20)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "STL file"
        '
        'btnMac
        '
        Me.btnMac.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMac.Location = New System.Drawing.Point(250, 152)
        Me.btnMac.Name = "btnMac"
        Me.btnMac.Size = New System.Drawing.Size(56, 20)
        Me.btnMac.TabIndex = 24
        Me.btnMac.Text = "Browse"
        '
        'btnStl
        '
        Me.btnStl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStl.Location = New System.Drawing.Point(250, 120)
        Me.btnStl.Name = "btnStl"
        Me.btnStl.Size = New System.Drawing.Size(56, 20)
        Me.btnStl.TabIndex = 23
        Me.btnStl.Text = "Browse"
        '
        'txtMacFile
        '
        Me.txtMacFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMacFile.Location = New System.Drawing.Point(82, 152)
        Me.txtMacFile.Name = "txtMacFile"
        Me.txtMacFile.Size = New System.Drawing.Size(152, 20)
        Me.txtMacFile.TabIndex = 22
        '
        'txtStlFile
        '
        Me.txtStlFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStlFile.Location = New System.Drawing.Point(82, 120)
        Me.txtStlFile.Name = "txtStlFile"
        Me.txtStlFile.Size = New System.Drawing.Size(152, 20)
        Me.txtStlFile.TabIndex = 21
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(245, 212)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "&Close"
        '
        'btnApply
        '
        Me.btnApply.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApply.Location = New System.Drawing.Point(8, 212)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 24)
        Me.btnApply.TabIndex = 18
        Me.btnApply.Text = "&Transfer"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "*.stla;*.stlb;*.sta"
        Me.OpenFileDialog1.Filter = "Input file | *.stla;*.stlb;*.stl"
        Me.OpenFileDialog1.Title = "Select STL file"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "*.mac"
        Me.SaveFileDialog1.Filter = "Output file | *.mac"
        Me.SaveFileDialog1.Title = "Save mac file "
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 188)
        Me.ProgressBar.Maximum = 4
        Me.ProgressBar.Minimum = 1
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(312, 15)
        Me.ProgressBar.Step = 0
        Me.ProgressBar.TabIndex = 31
        Me.ProgressBar.Value = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(8, 101)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(313, 80)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        '
        '_STL2PD
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(329, 241)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMacFile)
        Me.Controls.Add(Me.txtStlFile)
        Me.Controls.Add(Me.btnStl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbrTrans)
        Me.Controls.Add(Me.lblScal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.txtScale)
        Me.Controls.Add(Me.cmbUnits)
        Me.Controls.Add(Me.btnMac)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "_STL2PD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "STL-to-PDMS/E3D Translator"
        Me.gbrTrans.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
