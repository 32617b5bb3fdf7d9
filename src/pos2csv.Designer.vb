<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pos2csv
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pos2csv))
        Me.btn_exit = New System.Windows.Forms.Button()
        Me.btn_write = New System.Windows.Forms.Button()
        Me.btn_loc = New System.Windows.Forms.Button()
        Me.btn_clear = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_about = New System.Windows.Forms.Button()
        Me.btn_pnts = New System.Windows.Forms.Button()
        Me.lsv = New System.Windows.Forms.ListView()
        Me.dummy = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_x = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_y = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_z = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbl_nopart = New System.Windows.Forms.Label()
        Me.chk_wcs = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btn_exit
        '
        Me.btn_exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_exit.Location = New System.Drawing.Point(355, 249)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(50, 23)
        Me.btn_exit.TabIndex = 0
        Me.btn_exit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.btn_exit, "Exit program")
        Me.btn_exit.UseVisualStyleBackColor = True
        '
        'btn_write
        '
        Me.btn_write.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_write.Location = New System.Drawing.Point(182, 249)
        Me.btn_write.Name = "btn_write"
        Me.btn_write.Size = New System.Drawing.Size(50, 23)
        Me.btn_write.TabIndex = 1
        Me.btn_write.Text = "Write"
        Me.ToolTip1.SetToolTip(Me.btn_write, "Write coordinates to file")
        Me.btn_write.UseVisualStyleBackColor = True
        '
        'btn_loc
        '
        Me.btn_loc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_loc.Location = New System.Drawing.Point(1, 249)
        Me.btn_loc.Name = "btn_loc"
        Me.btn_loc.Size = New System.Drawing.Size(62, 23)
        Me.btn_loc.TabIndex = 3
        Me.btn_loc.Text = "Locations"
        Me.ToolTip1.SetToolTip(Me.btn_loc, "Click to enter locations." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To finish selection, click" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CANCEL in the Point Dialo" & _
                "g")
        Me.btn_loc.UseVisualStyleBackColor = True
        '
        'btn_clear
        '
        Me.btn_clear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_clear.Location = New System.Drawing.Point(296, 249)
        Me.btn_clear.Name = "btn_clear"
        Me.btn_clear.Size = New System.Drawing.Size(50, 23)
        Me.btn_clear.TabIndex = 4
        Me.btn_clear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btn_clear, "Clear the list of coordinates")
        Me.btn_clear.UseVisualStyleBackColor = True
        '
        'btn_about
        '
        Me.btn_about.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_about.Location = New System.Drawing.Point(239, 249)
        Me.btn_about.Name = "btn_about"
        Me.btn_about.Size = New System.Drawing.Size(50, 23)
        Me.btn_about.TabIndex = 5
        Me.btn_about.Text = "About"
        Me.ToolTip1.SetToolTip(Me.btn_about, "Display AboutBox")
        Me.btn_about.UseVisualStyleBackColor = True
        '
        'btn_pnts
        '
        Me.btn_pnts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_pnts.Location = New System.Drawing.Point(69, 249)
        Me.btn_pnts.Name = "btn_pnts"
        Me.btn_pnts.Size = New System.Drawing.Size(50, 23)
        Me.btn_pnts.TabIndex = 8
        Me.btn_pnts.Text = "Points"
        Me.ToolTip1.SetToolTip(Me.btn_pnts, "Click to select existing points.")
        Me.btn_pnts.UseVisualStyleBackColor = True
        '
        'lsv
        '
        Me.lsv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.dummy, Me.col_x, Me.col_y, Me.col_z, Me.col_name})
        Me.lsv.GridLines = True
        Me.lsv.Location = New System.Drawing.Point(1, -1)
        Me.lsv.Name = "lsv"
        Me.lsv.Size = New System.Drawing.Size(404, 244)
        Me.lsv.TabIndex = 6
        Me.lsv.UseCompatibleStateImageBehavior = False
        Me.lsv.View = System.Windows.Forms.View.Details
        '
        'dummy
        '
        Me.dummy.Text = "X"
        Me.dummy.Width = 0
        '
        'col_x
        '
        Me.col_x.Text = "X"
        Me.col_x.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_x.Width = 100
        '
        'col_y
        '
        Me.col_y.Text = "Y"
        Me.col_y.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_y.Width = 100
        '
        'col_z
        '
        Me.col_z.Text = "Z"
        Me.col_z.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_z.Width = 100
        '
        'col_name
        '
        Me.col_name.Text = "Name"
        Me.col_name.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_name.Width = 100
        '
        'lbl_nopart
        '
        Me.lbl_nopart.AutoSize = True
        Me.lbl_nopart.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_nopart.Location = New System.Drawing.Point(134, 125)
        Me.lbl_nopart.Name = "lbl_nopart"
        Me.lbl_nopart.Size = New System.Drawing.Size(138, 22)
        Me.lbl_nopart.TabIndex = 7
        Me.lbl_nopart.Text = "No Part active"
        Me.lbl_nopart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_nopart.Visible = False
        '
        'chk_wcs
        '
        Me.chk_wcs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_wcs.AutoSize = True
        Me.chk_wcs.Location = New System.Drawing.Point(125, 252)
        Me.chk_wcs.Name = "chk_wcs"
        Me.chk_wcs.Size = New System.Drawing.Size(51, 17)
        Me.chk_wcs.TabIndex = 9
        Me.chk_wcs.Text = "WCS"
        Me.ToolTip1.SetToolTip(Me.chk_wcs, "Check for WCS Coordinates")
        '
        'pos2csv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 273)
        Me.Controls.Add(Me.chk_wcs)
        Me.Controls.Add(Me.btn_pnts)
        Me.Controls.Add(Me.lbl_nopart)
        Me.Controls.Add(Me.lsv)
        Me.Controls.Add(Me.btn_about)
        Me.Controls.Add(Me.btn_clear)
        Me.Controls.Add(Me.btn_loc)
        Me.Controls.Add(Me.btn_write)
        Me.Controls.Add(Me.btn_exit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "pos2csv"
        Me.Text = "Write Locations to File"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents btn_write As System.Windows.Forms.Button
    Friend WithEvents btn_loc As System.Windows.Forms.Button
    Friend WithEvents btn_clear As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_about As System.Windows.Forms.Button
    Friend WithEvents lsv As System.Windows.Forms.ListView
    Friend WithEvents dummy As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_y As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_z As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl_nopart As System.Windows.Forms.Label
    Friend WithEvents col_x As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_pnts As System.Windows.Forms.Button
    Friend WithEvents col_name As System.Windows.Forms.ColumnHeader
    Friend WithEvents chk_wcs As System.Windows.Forms.CheckBox

End Class
