<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdmin
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdmin))
        Me.lblAbout = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblServiceAddress = New System.Windows.Forms.Label()
        Me.CmdLoad = New System.Windows.Forms.Button()
        Me.GridDB = New System.Windows.Forms.DataGridView()
        Me.ColKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CmdRemove = New System.Windows.Forms.DataGridViewButtonColumn()
        CType(Me.GridDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblAbout
        '
        Me.lblAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAbout.Image = My.Resources.Resources.ABOUT
        Me.lblAbout.Location = New System.Drawing.Point(12, 418)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(23, 23)
        Me.lblAbout.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Service-Adresse: "
        '
        'LblServiceAddress
        '
        Me.LblServiceAddress.AutoSize = True
        Me.LblServiceAddress.Location = New System.Drawing.Point(108, 9)
        Me.LblServiceAddress.Name = "LblServiceAddress"
        Me.LblServiceAddress.Size = New System.Drawing.Size(95, 13)
        Me.LblServiceAddress.TabIndex = 2
        Me.LblServiceAddress.Text = "LblServiceAddress"
        '
        'CmdLoad
        '
        Me.CmdLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CmdLoad.Location = New System.Drawing.Point(41, 418)
        Me.CmdLoad.Name = "CmdLoad"
        Me.CmdLoad.Size = New System.Drawing.Size(75, 23)
        Me.CmdLoad.TabIndex = 3
        Me.CmdLoad.Text = "Daten laden"
        Me.CmdLoad.UseVisualStyleBackColor = True
        '
        'GridDB
        '
        Me.GridDB.AllowUserToAddRows = False
        Me.GridDB.AllowUserToDeleteRows = False
        Me.GridDB.AllowUserToResizeRows = False
        Me.GridDB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridDB.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridDB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridDB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColKey, Me.Value, Me.CmdRemove})
        Me.GridDB.Location = New System.Drawing.Point(15, 35)
        Me.GridDB.MultiSelect = False
        Me.GridDB.Name = "GridDB"
        Me.GridDB.ReadOnly = True
        Me.GridDB.RowHeadersVisible = False
        Me.GridDB.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GridDB.ShowCellErrors = False
        Me.GridDB.ShowCellToolTips = False
        Me.GridDB.ShowEditingIcon = False
        Me.GridDB.ShowRowErrors = False
        Me.GridDB.Size = New System.Drawing.Size(477, 377)
        Me.GridDB.TabIndex = 4
        '
        'ColKey
        '
        Me.ColKey.HeaderText = "Schlüssel"
        Me.ColKey.MinimumWidth = 50
        Me.ColKey.Name = "ColKey"
        Me.ColKey.ReadOnly = True
        Me.ColKey.Width = 198
        '
        'Value
        '
        Me.Value.HeaderText = "Wert"
        Me.Value.MinimumWidth = 50
        Me.Value.Name = "Value"
        Me.Value.ReadOnly = True
        Me.Value.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Value.Width = 198
        '
        'CmdRemove
        '
        Me.CmdRemove.HeaderText = "  "
        Me.CmdRemove.Name = "CmdRemove"
        Me.CmdRemove.ReadOnly = True
        Me.CmdRemove.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CmdRemove.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.CmdRemove.Width = 60
        '
        'FrmAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 450)
        Me.Controls.Add(Me.GridDB)
        Me.Controls.Add(Me.CmdLoad)
        Me.Controls.Add(Me.LblServiceAddress)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblAbout)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmAdmin"
        Me.Text = "CALMEVIO Tiny WebDB Administration"
        CType(Me.GridDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblAbout As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LblServiceAddress As Label
    Friend WithEvents CmdLoad As Button
    Friend WithEvents GridDB As DataGridView
    Friend WithEvents ColKey As DataGridViewTextBoxColumn
    Friend WithEvents Value As DataGridViewTextBoxColumn
    Friend WithEvents CmdRemove As DataGridViewButtonColumn
End Class
