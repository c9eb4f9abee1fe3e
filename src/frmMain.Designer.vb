Partial Class frmMain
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
    Friend WithEvents gbLoadMode As System.Windows.Forms.GroupBox
    Friend WithEvents rbAppend As System.Windows.Forms.RadioButton
    Friend WithEvents rbUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents rbAppendUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents rbDelete As System.Windows.Forms.RadioButton
    Friend WithEvents rbCopy As System.Windows.Forms.RadioButton
    Friend WithEvents rbAddNewOnly As System.Windows.Forms.RadioButton
    Friend WithEvents btnLoadParadox As System.Windows.Forms.Button
    Friend WithEvents btnSaveToCSV As System.Windows.Forms.Button
    Friend WithEvents btnSaveToSQL As System.Windows.Forms.Button
    Friend WithEvents OleDbDataAdapter1 As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Friend WithEvents DsCountry1 As VBNetDemoPdx.dsCountry
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.gbLoadMode = New System.Windows.Forms.GroupBox
        Me.rbAppend = New System.Windows.Forms.RadioButton
        Me.rbUpdate = New System.Windows.Forms.RadioButton
        Me.rbAppendUpdate = New System.Windows.Forms.RadioButton
        Me.rbDelete = New System.Windows.Forms.RadioButton
        Me.rbCopy = New System.Windows.Forms.RadioButton
        Me.rbAddNewOnly = New System.Windows.Forms.RadioButton
        Me.btnLoadParadox = New System.Windows.Forms.Button
        Me.btnSaveToCSV = New System.Windows.Forms.Button
        Me.btnSaveToSQL = New System.Windows.Forms.Button
        Me.OleDbDataAdapter1 = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.DsCountry1 = New VBNetDemoPdx.dsCountry
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.gbLoadMode.SuspendLayout()
        CType(Me.DsCountry1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbLoadMode
        '
        Me.gbLoadMode.Controls.Add(Me.rbAddNewOnly)
        Me.gbLoadMode.Controls.Add(Me.rbCopy)
        Me.gbLoadMode.Controls.Add(Me.rbDelete)
        Me.gbLoadMode.Controls.Add(Me.rbAppendUpdate)
        Me.gbLoadMode.Controls.Add(Me.rbUpdate)
        Me.gbLoadMode.Controls.Add(Me.rbAppend)
        Me.gbLoadMode.Location = New System.Drawing.Point(16, 16)
        Me.gbLoadMode.Name = "gbLoadMode"
        Me.gbLoadMode.Size = New System.Drawing.Size(296, 184)
        Me.gbLoadMode.TabIndex = 0
        Me.gbLoadMode.TabStop = False
        Me.gbLoadMode.Text = " Load mode "
        '
        'rbAppend
        '
        Me.rbAppend.Location = New System.Drawing.Point(8, 24)
        Me.rbAppend.Name = "rbAppend"
        Me.rbAppend.Size = New System.Drawing.Size(240, 24)
        Me.rbAppend.TabIndex = 0
        Me.rbAppend.Text = "add all records"
        '
        'rbUpdate
        '
        Me.rbUpdate.Location = New System.Drawing.Point(8, 48)
        Me.rbUpdate.Name = "rbUpdate"
        Me.rbUpdate.Size = New System.Drawing.Size(240, 24)
        Me.rbUpdate.TabIndex = 1
        Me.rbUpdate.Text = "update existing records"
        '
        'rbAppendUpdate
        '
        Me.rbAppendUpdate.Location = New System.Drawing.Point(8, 72)
        Me.rbAppendUpdate.Name = "rbAppendUpdate"
        Me.rbAppendUpdate.Size = New System.Drawing.Size(240, 24)
        Me.rbAppendUpdate.TabIndex = 2
        Me.rbAppendUpdate.Text = "add new and update existing records"
        '
        'rbDelete
        '
        Me.rbDelete.Location = New System.Drawing.Point(8, 96)
        Me.rbDelete.Name = "rbDelete"
        Me.rbDelete.Size = New System.Drawing.Size(240, 24)
        Me.rbDelete.TabIndex = 3
        Me.rbDelete.Text = "delete existing records"
        '
        'rbCopy
        '
        Me.rbCopy.Checked = True
        Me.rbCopy.Location = New System.Drawing.Point(8, 120)
        Me.rbCopy.Name = "rbCopy"
        Me.rbCopy.Size = New System.Drawing.Size(240, 24)
        Me.rbCopy.TabIndex = 4
        Me.rbCopy.TabStop = True
        Me.rbCopy.Text = "copy records"
        '
        'rbAddNewOnly
        '
        Me.rbAddNewOnly.Location = New System.Drawing.Point(8, 144)
        Me.rbAddNewOnly.Name = "rbAddNewOnly"
        Me.rbAddNewOnly.Size = New System.Drawing.Size(240, 24)
        Me.rbAddNewOnly.TabIndex = 5
        Me.rbAddNewOnly.Text = "add new records only"
        '
        'btnLoadParadox
        '
        Me.btnLoadParadox.Location = New System.Drawing.Point(344, 24)
        Me.btnLoadParadox.Name = "btnLoadParadox"
        Me.btnLoadParadox.Size = New System.Drawing.Size(100, 23)
        Me.btnLoadParadox.TabIndex = 1
        Me.btnLoadParadox.Text = "Load Paradox"
        '
        'btnSaveToCSV
        '
        Me.btnSaveToCSV.Location = New System.Drawing.Point(344, 56)
        Me.btnSaveToCSV.Name = "btnSaveToCSV"
        Me.btnSaveToCSV.Size = New System.Drawing.Size(100, 23)
        Me.btnSaveToCSV.TabIndex = 2
        Me.btnSaveToCSV.Text = "Save to CSV"
        '
        'btnSaveToSQL
        '
        Me.btnSaveToSQL.Location = New System.Drawing.Point(344, 88)
        Me.btnSaveToSQL.Name = "btnSaveToSQL"
        Me.btnSaveToSQL.Size = New System.Drawing.Size(100, 23)
        Me.btnSaveToSQL.TabIndex = 3
        Me.btnSaveToSQL.Text = "Save to SQL"
        '
        'OleDbDataAdapter1
        '
        Me.OleDbDataAdapter1.InsertCommand = Me.OleDbInsertCommand1
        Me.OleDbDataAdapter1.SelectCommand = Me.OleDbSelectCommand1
        Me.OleDbDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "COUNTRY", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("Area", "Area"), New System.Data.Common.DataColumnMapping("Capital", "Capital"), New System.Data.Common.DataColumnMapping("Continent", "Continent"), New System.Data.Common.DataColumnMapping("id", "id"), New System.Data.Common.DataColumnMapping("Name", "Name"), New System.Data.Common.DataColumnMapping("Population", "Population")})})
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT Area, Capital, Continent, id, Name, Population FROM COUNTRY"
        Me.OleDbSelectCommand1.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO COUNTRY(Area, Capital, Continent, Name, Population) VALUES (?, ?, ?," & _
        " ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Area", System.Data.OleDb.OleDbType.[Integer], 0, "Area"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Capital", System.Data.OleDb.OleDbType.VarWChar, 24, "Capital"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Continent", System.Data.OleDb.OleDbType.VarWChar, 24, "Continent"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 50, "Name"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Population", System.Data.OleDb.OleDbType.[Integer], 0, "Population"))
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database L" & _
        "ocking Mode=0;Jet OLEDB:Database Password=;Data Source=""test.mdb"";Password=;Jet OL" & _
        "EDB:Engine Type=4;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.O" & _
        "LEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mo" & _
        "de=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Datab" & _
        "ase=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without " & _
        "Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False"
        '
        'DsCountry1
        '
        Me.DsCountry1.DataSetName = "dsCountry"
        Me.DsCountry1.Locale = New System.Globalization.CultureInfo("ru-RU")
        '
        'DataGrid1
        '
        Me.DataGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.DataSource = Me.DsCountry1.COUNTRY
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(8, 208)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(528, 168)
        Me.DataGrid1.TabIndex = 4
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 390)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.btnSaveToSQL)
        Me.Controls.Add(Me.btnSaveToCSV)
        Me.Controls.Add(Me.btnLoadParadox)
        Me.Controls.Add(Me.gbLoadMode)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Paradox Engine ActiveX edition demo"
        Me.gbLoadMode.ResumeLayout(False)
        CType(Me.DsCountry1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
