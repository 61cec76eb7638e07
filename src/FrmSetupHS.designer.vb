<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSetupHS
    Inherits Logic.NET.UI.WinControls.LogicForm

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
        Me.components = New System.ComponentModel.Container
        Me.OpenExcelFile = New System.Windows.Forms.OpenFileDialog
        Me.cmbHsCodeLength = New Logic.NET.UI.Controls.ucLogicCombo(Me.components)
        Me.CmdRefresh = New Logic.NET.UI.Controls.ucLogicButton
        Me.ProgressBar1 = New Logic.NET.UI.WinControls.ucLogicProgressBar
        Me.CmdClose = New Logic.NET.UI.WinControls.ucLogicButtonSimple
        Me.CmdSave = New Logic.NET.UI.WinControls.ucLogicButtonSimple
        Me.lblCodeLen = New Logic.NET.UI.Controls.ucLogicLabel
        Me.PanelMain = New Logic.NET.UI.WinControls.ucLogicTableLayoutPanel(Me.components)
        Me.lblChapter = New Logic.NET.UI.Controls.ucLogicLabel
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.cmbChapter = New Logic.NET.UI.Controls.ucLogicCombo(Me.components)
        Me.PanelMain.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenExcelFile
        '
        Me.OpenExcelFile.FileName = "OpenFileDialog1"
        '
        'cmbHsCodeLength
        '
        Me.cmbHsCodeLength.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbHsCodeLength.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.PanelMain.SetColumnSpan(Me.cmbHsCodeLength, 2)
        Me.cmbHsCodeLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHsCodeLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHsCodeLength.FormattingEnabled = True
        Me.cmbHsCodeLength.ListIndex = -1
        Me.cmbHsCodeLength.Location = New System.Drawing.Point(135, 22)
        Me.cmbHsCodeLength.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbHsCodeLength.Name = "cmbHsCodeLength"
        Me.cmbHsCodeLength.Size = New System.Drawing.Size(353, 21)
        Me.cmbHsCodeLength.TabIndex = 3
        '
        'CmdRefresh
        '
        Me.CmdRefresh.AllowChangeCaption = False
        Me.CmdRefresh.BackgroundColor = System.Drawing.Color.Empty
        Me.CmdRefresh.Caption = "&Refresh"
        Me.CmdRefresh.CompatibilityIndex = -1
        Me.CmdRefresh.CompatibilityName = Nothing
        Me.CmdRefresh.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRefresh.Location = New System.Drawing.Point(488, 0)
        Me.CmdRefresh.Margin = New System.Windows.Forms.Padding(0)
        Me.CmdRefresh.Name = "CmdRefresh"
        Me.CmdRefresh.PropAllowConfigModify = False
        Me.CmdRefresh.PropBaseSizer = Nothing
        Me.CmdRefresh.Size = New System.Drawing.Size(108, 22)
        Me.CmdRefresh.TabIndex = 4
        Me.CmdRefresh.Text = "&Refresh"
        Me.CmdRefresh.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.PanelMain.SetColumnSpan(Me.ProgressBar1, 3)
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 384)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(0)
        Me.ProgressBar1.Maximum = 0
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(386, 10)
        Me.ProgressBar1.TabIndex = 8
        Me.ProgressBar1.Visible = False
        '
        'CmdClose
        '
        Me.CmdClose.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdClose.Location = New System.Drawing.Point(488, 367)
        Me.CmdClose.Margin = New System.Windows.Forms.Padding(0)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(108, 27)
        Me.CmdClose.TabIndex = 7
        Me.CmdClose.Text = "&Close"
        Me.CmdClose.UseVisualStyleBackColor = True
        '
        'CmdSave
        '
        Me.CmdSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdSave.Location = New System.Drawing.Point(386, 367)
        Me.CmdSave.Margin = New System.Windows.Forms.Padding(0)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(102, 27)
        Me.CmdSave.TabIndex = 6
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'lblCodeLen
        '
        Me.lblCodeLen.AllowChangeCaption = False
        Me.lblCodeLen.AllowChangeIsRequired = False
        Me.lblCodeLen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCodeLen.Caption = "Enter HS Codes For"
        Me.lblCodeLen.CheckForNilValue = False
        Me.PanelMain.SetColumnSpan(Me.lblCodeLen, 2)
        Me.lblCodeLen.CompatibilityIndex = -1
        Me.lblCodeLen.CompatibilityName = Nothing
        Me.lblCodeLen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodeLen.Location = New System.Drawing.Point(0, 22)
        Me.lblCodeLen.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCodeLen.Name = "lblCodeLen"
        Me.lblCodeLen.PropAllowConfigModify = False
        Me.lblCodeLen.PropBaseLabel = Nothing
        Me.lblCodeLen.PropBaseSizer = Nothing
        Me.lblCodeLen.PropBoundControl = Nothing
        Me.lblCodeLen.PropBoundControlFocused = False
        Me.lblCodeLen.PropBoundControlIndex = -1
        Me.lblCodeLen.PropBoundControlType = Logic.NET.UI.Controls.enumBoundControlValueType.ValueMember
        Me.lblCodeLen.PropBoundControlValueToValidate = Logic.NET.UI.Controls.enumPropertyToValidate.Text
        Me.lblCodeLen.PropDefaultColor = System.Drawing.Color.Black
        Me.lblCodeLen.PropErrorMessage = Nothing
        Me.lblCodeLen.PropExpression = Nothing
        Me.lblCodeLen.PropHandleMouseDown = False
        Me.lblCodeLen.PropRequired = False
        Me.lblCodeLen.PropRequiredColor = System.Drawing.Color.Blue
        Me.lblCodeLen.PropShowChecked = False
        Me.lblCodeLen.Size = New System.Drawing.Size(135, 22)
        Me.lblCodeLen.TabControlIndex = 0
        Me.lblCodeLen.TabControlName = Nothing
        Me.lblCodeLen.TabIndex = 2
        Me.lblCodeLen.Text = "Enter HS Codes For"
        Me.lblCodeLen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCodeLen.TextForNilValue = Nothing
        '
        'PanelMain
        '
        Me.PanelMain.ColumnCount = 5
        Me.PanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.PanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.PanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.PanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 108.0!))
        Me.PanelMain.Controls.Add(Me.lblChapter, 0, 0)
        Me.PanelMain.Controls.Add(Me.CmdSave, 3, 4)
        Me.PanelMain.Controls.Add(Me.CmdClose, 4, 4)
        Me.PanelMain.Controls.Add(Me.ProgressBar1, 0, 4)
        Me.PanelMain.Controls.Add(Me.CmdRefresh, 4, 0)
        Me.PanelMain.Controls.Add(Me.DataGridView1, 0, 3)
        Me.PanelMain.Controls.Add(Me.cmbChapter, 2, 0)
        Me.PanelMain.Controls.Add(Me.lblCodeLen, 0, 1)
        Me.PanelMain.Controls.Add(Me.cmbHsCodeLength, 2, 1)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.RowCount = 5
        Me.PanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.PanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.PanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.PanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PanelMain.Size = New System.Drawing.Size(596, 394)
        Me.PanelMain.TabIndex = 0
        '
        'lblChapter
        '
        Me.lblChapter.AllowChangeCaption = False
        Me.lblChapter.AllowChangeIsRequired = False
        Me.lblChapter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblChapter.Caption = "Chapter"
        Me.lblChapter.CheckForNilValue = False
        Me.PanelMain.SetColumnSpan(Me.lblChapter, 2)
        Me.lblChapter.CompatibilityIndex = -1
        Me.lblChapter.CompatibilityName = Nothing
        Me.lblChapter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblChapter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChapter.Location = New System.Drawing.Point(0, 0)
        Me.lblChapter.Margin = New System.Windows.Forms.Padding(0)
        Me.lblChapter.Name = "lblChapter"
        Me.lblChapter.PropAllowConfigModify = False
        Me.lblChapter.PropBaseLabel = Nothing
        Me.lblChapter.PropBaseSizer = Nothing
        Me.lblChapter.PropBoundControl = Nothing
        Me.lblChapter.PropBoundControlFocused = False
        Me.lblChapter.PropBoundControlIndex = -1
        Me.lblChapter.PropBoundControlType = Logic.NET.UI.Controls.enumBoundControlValueType.ValueMember
        Me.lblChapter.PropBoundControlValueToValidate = Logic.NET.UI.Controls.enumPropertyToValidate.Text
        Me.lblChapter.PropDefaultColor = System.Drawing.Color.Black
        Me.lblChapter.PropErrorMessage = Nothing
        Me.lblChapter.PropExpression = Nothing
        Me.lblChapter.PropHandleMouseDown = False
        Me.lblChapter.PropRequired = False
        Me.lblChapter.PropRequiredColor = System.Drawing.Color.Blue
        Me.lblChapter.PropShowChecked = False
        Me.lblChapter.Size = New System.Drawing.Size(135, 22)
        Me.lblChapter.TabControlIndex = 0
        Me.lblChapter.TabControlName = Nothing
        Me.lblChapter.TabIndex = 0
        Me.lblChapter.Text = "Chapter"
        Me.lblChapter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblChapter.TextForNilValue = Nothing
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PanelMain.SetColumnSpan(Me.DataGridView1, 5)
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 47)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(590, 317)
        Me.DataGridView1.TabIndex = 5
        '
        'cmbChapter
        '
        Me.cmbChapter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbChapter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.PanelMain.SetColumnSpan(Me.cmbChapter, 2)
        Me.cmbChapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChapter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChapter.FormattingEnabled = True
        Me.cmbChapter.ListIndex = -1
        Me.cmbChapter.Location = New System.Drawing.Point(135, 0)
        Me.cmbChapter.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbChapter.Name = "cmbChapter"
        Me.cmbChapter.Size = New System.Drawing.Size(353, 21)
        Me.cmbChapter.TabIndex = 1
        '
        'FrmSetupHS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 394)
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "FrmSetupHS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter Harmonious Codes/Descriptions"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PanelMain.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenExcelFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmbHsCodeLength As Logic.NET.UI.Controls.ucLogicCombo
    Friend WithEvents PanelMain As Logic.NET.UI.WinControls.ucLogicTableLayoutPanel
    Friend WithEvents lblCodeLen As Logic.NET.UI.Controls.ucLogicLabel
    Friend WithEvents CmdSave As Logic.NET.UI.WinControls.ucLogicButtonSimple
    Friend WithEvents CmdClose As Logic.NET.UI.WinControls.ucLogicButtonSimple
    Friend WithEvents ProgressBar1 As Logic.NET.UI.WinControls.ucLogicProgressBar
    Friend WithEvents CmdRefresh As Logic.NET.UI.Controls.ucLogicButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblChapter As Logic.NET.UI.Controls.ucLogicLabel
    Friend WithEvents cmbChapter As Logic.NET.UI.Controls.ucLogicCombo
End Class
