<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Scanner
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
        Me.Tabs = New System.Windows.Forms.TabControl()
        Me.tabFiles = New System.Windows.Forms.TabPage()
        Me.tabUsers = New System.Windows.Forms.TabPage()
        Me.tabSettings = New System.Windows.Forms.TabPage()
        Me.btnScan = New System.Windows.Forms.Button()
        Me.btnRemoveImage = New System.Windows.Forms.Button()
        Me.lstImages = New System.Windows.Forms.ListBox()
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.lblDocNo = New System.Windows.Forms.Label()
        Me.txtDocNo = New System.Windows.Forms.TextBox()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.btnSaveFiles = New System.Windows.Forms.Button()
        Me.btnUpdateFile = New System.Windows.Forms.Button()
        Me.btnDeleteFile = New System.Windows.Forms.Button()
        Me.gridFiles = New System.Windows.Forms.DataGridView()
        Me.gridUsers = New System.Windows.Forms.DataGridView()
        Me.lblUsrName = New System.Windows.Forms.Label()
        Me.txtUsrName = New System.Windows.Forms.TextBox()
        Me.lblUserId = New System.Windows.Forms.Label()
        Me.txtUserId = New System.Windows.Forms.TextBox()
        Me.lblUserPwd = New System.Windows.Forms.Label()
        Me.txtUserPwd = New System.Windows.Forms.TextBox()
        Me.chkAllowAdd = New System.Windows.Forms.CheckBox()
        Me.chkAlowUpdate = New System.Windows.Forms.CheckBox()
        Me.chkEditImages = New System.Windows.Forms.CheckBox()
        Me.chkAllowDelete = New System.Windows.Forms.CheckBox()
        Me.chkAdminPassword = New System.Windows.Forms.CheckBox()
        Me.btnAddUser = New System.Windows.Forms.Button()
        Me.btnEditUser = New System.Windows.Forms.Button()
        Me.btnChangePassword = New System.Windows.Forms.Button()
        Me.lblUsersAddGroups = New System.Windows.Forms.Label()
        Me.txtUsersAddGroups = New System.Windows.Forms.TextBox()
        Me.lblImageStamp = New System.Windows.Forms.Label()
        Me.txtImageStamp = New System.Windows.Forms.TextBox()
        Me.lblImageStampPath = New System.Windows.Forms.Label()
        Me.txtImageStampPath = New System.Windows.Forms.TextBox()
        Me.lblImageStampPX = New System.Windows.Forms.Label()
        Me.txtImageStampPX = New System.Windows.Forms.TextBox()
        Me.lblImageStampPY = New System.Windows.Forms.Label()
        Me.txtImageStampPY = New System.Windows.Forms.TextBox()
        Me.lblImageStampWidth = New System.Windows.Forms.Label()
        Me.txtImageStampWidth = New System.Windows.Forms.TextBox()
        Me.lblImageStampHight = New System.Windows.Forms.Label()
        Me.txtImageStampHight = New System.Windows.Forms.TextBox()
        Me.lblWatermark = New System.Windows.Forms.Label()
        Me.txtWatermark = New System.Windows.Forms.TextBox()
        Me.lblWatermarkText = New System.Windows.Forms.Label()
        Me.txtWatermarkText = New System.Windows.Forms.TextBox()
        Me.lblWatermarkPX = New System.Windows.Forms.Label()
        Me.txtWatermarkPX = New System.Windows.Forms.TextBox()
        Me.lblWatermarkPY = New System.Windows.Forms.Label()
        Me.txtWatermarkPY = New System.Windows.Forms.TextBox()
        Me.btnSaveSettings = New System.Windows.Forms.Button()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tabs.SuspendLayout()
        Me.tabFiles.SuspendLayout()
        Me.tabUsers.SuspendLayout()
        Me.tabSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tabs
        '
        Me.Tabs.Controls.Add(Me.tabFiles)
        Me.Tabs.Controls.Add(Me.tabUsers)
        Me.Tabs.Controls.Add(Me.tabSettings)
        Me.Tabs.Location = New System.Drawing.Point(0, 0)
        Me.Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabs.Name = "Tabs"
        '
        'tabFiles
        '
        Me.tabFiles.Controls.Add(Me.btnScan)
        Me.tabFiles.Controls.Add(Me.btnRemoveImage)
        Me.tabFiles.Controls.Add(Me.lstImages)
        Me.tabFiles.Controls.Add(Me.picPreview)
        Me.tabFiles.Controls.Add(Me.lblFileName)
        Me.tabFiles.Controls.Add(Me.txtFileName)
        Me.tabFiles.Controls.Add(Me.lblDescription)
        Me.tabFiles.Controls.Add(Me.txtDescription)
        Me.tabFiles.Controls.Add(Me.lblDocNo)
        Me.tabFiles.Controls.Add(Me.txtDocNo)
        Me.tabFiles.Controls.Add(Me.lblDate)
        Me.tabFiles.Controls.Add(Me.txtDate)
        Me.tabFiles.Controls.Add(Me.btnSaveFiles)
        Me.tabFiles.Controls.Add(Me.btnUpdateFile)
        Me.tabFiles.Controls.Add(Me.btnDeleteFile)
        Me.tabFiles.Controls.Add(Me.gridFiles)
        Me.tabFiles.Text = "Files"
        Me.tabFiles.Name = "tabFiles"
        '
        'tabUsers
        '
        Me.tabUsers.Controls.Add(Me.gridUsers)
        Me.tabUsers.Controls.Add(Me.lblUsrName)
        Me.tabUsers.Controls.Add(Me.txtUsrName)
        Me.tabUsers.Controls.Add(Me.lblUserId)
        Me.tabUsers.Controls.Add(Me.txtUserId)
        Me.tabUsers.Controls.Add(Me.lblUserPwd)
        Me.tabUsers.Controls.Add(Me.txtUserPwd)
        Me.tabUsers.Controls.Add(Me.chkAllowAdd)
        Me.tabUsers.Controls.Add(Me.chkAlowUpdate)
        Me.tabUsers.Controls.Add(Me.chkEditImages)
        Me.tabUsers.Controls.Add(Me.chkAllowDelete)
        Me.tabUsers.Controls.Add(Me.chkAdminPassword)
        Me.tabUsers.Controls.Add(Me.btnAddUser)
        Me.tabUsers.Controls.Add(Me.btnEditUser)
        Me.tabUsers.Controls.Add(Me.btnChangePassword)
        Me.tabUsers.Text = "Users"
        Me.tabUsers.Name = "tabUsers"
        '
        'tabSettings
        '
        Me.tabSettings.Controls.Add(Me.lblUsersAddGroups)
        Me.tabSettings.Controls.Add(Me.txtUsersAddGroups)
        Me.tabSettings.Controls.Add(Me.lblImageStamp)
        Me.tabSettings.Controls.Add(Me.txtImageStamp)
        Me.tabSettings.Controls.Add(Me.lblImageStampPath)
        Me.tabSettings.Controls.Add(Me.txtImageStampPath)
        Me.tabSettings.Controls.Add(Me.lblImageStampPX)
        Me.tabSettings.Controls.Add(Me.txtImageStampPX)
        Me.tabSettings.Controls.Add(Me.lblImageStampPY)
        Me.tabSettings.Controls.Add(Me.txtImageStampPY)
        Me.tabSettings.Controls.Add(Me.lblImageStampWidth)
        Me.tabSettings.Controls.Add(Me.txtImageStampWidth)
        Me.tabSettings.Controls.Add(Me.lblImageStampHight)
        Me.tabSettings.Controls.Add(Me.txtImageStampHight)
        Me.tabSettings.Controls.Add(Me.lblWatermark)
        Me.tabSettings.Controls.Add(Me.txtWatermark)
        Me.tabSettings.Controls.Add(Me.lblWatermarkText)
        Me.tabSettings.Controls.Add(Me.txtWatermarkText)
        Me.tabSettings.Controls.Add(Me.lblWatermarkPX)
        Me.tabSettings.Controls.Add(Me.txtWatermarkPX)
        Me.tabSettings.Controls.Add(Me.lblWatermarkPY)
        Me.tabSettings.Controls.Add(Me.txtWatermarkPY)
        Me.tabSettings.Controls.Add(Me.btnSaveSettings)
        Me.tabSettings.Text = "Settings"
        Me.tabSettings.Name = "tabSettings"
        '
        'btnScan
        '
        Me.btnScan.Location = New System.Drawing.Point(10, 10)
        Me.btnScan.Size = New System.Drawing.Size(110, 25)
        Me.btnScan.Text = "Scan images..."
        Me.btnScan.Name = "btnScan"
        '
        'btnRemoveImage
        '
        Me.btnRemoveImage.Location = New System.Drawing.Point(130, 10)
        Me.btnRemoveImage.Size = New System.Drawing.Size(110, 25)
        Me.btnRemoveImage.Text = "Remove image"
        Me.btnRemoveImage.Name = "btnRemoveImage"
        '
        'lstImages
        '
        Me.lstImages.Location = New System.Drawing.Point(10, 45)
        Me.lstImages.Size = New System.Drawing.Size(200, 200)
        Me.lstImages.Name = "lstImages"
        '
        'picPreview
        '
        Me.picPreview.Location = New System.Drawing.Point(220, 45)
        Me.picPreview.Size = New System.Drawing.Size(250, 200)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPreview.Name = "picPreview"
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(480, 48)
        Me.lblFileName.Text = "File name"
        Me.lblFileName.Name = "lblFileName"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(580, 45)
        Me.txtFileName.Size = New System.Drawing.Size(200, 20)
        Me.txtFileName.Name = "txtFileName"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(480, 78)
        Me.lblDescription.Text = "Description"
        Me.lblDescription.Name = "lblDescription"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(580, 75)
        Me.txtDescription.Size = New System.Drawing.Size(200, 20)
        Me.txtDescription.Name = "txtDescription"
        '
        'lblDocNo
        '
        Me.lblDocNo.AutoSize = True
        Me.lblDocNo.Location = New System.Drawing.Point(480, 108)
        Me.lblDocNo.Text = "Document No."
        Me.lblDocNo.Name = "lblDocNo"
        '
        'txtDocNo
        '
        Me.txtDocNo.Location = New System.Drawing.Point(580, 105)
        Me.txtDocNo.Size = New System.Drawing.Size(200, 20)
        Me.txtDocNo.Name = "txtDocNo"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(480, 138)
        Me.lblDate.Text = "Date"
        Me.lblDate.Name = "lblDate"
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(580, 135)
        Me.txtDate.Size = New System.Drawing.Size(200, 20)
        Me.txtDate.Name = "txtDate"
        '
        'btnSaveFiles
        '
        Me.btnSaveFiles.Location = New System.Drawing.Point(480, 170)
        Me.btnSaveFiles.Size = New System.Drawing.Size(90, 25)
        Me.btnSaveFiles.Text = "Save"
        Me.btnSaveFiles.Name = "btnSaveFiles"
        '
        'btnUpdateFile
        '
        Me.btnUpdateFile.Location = New System.Drawing.Point(580, 170)
        Me.btnUpdateFile.Size = New System.Drawing.Size(90, 25)
        Me.btnUpdateFile.Text = "Update"
        Me.btnUpdateFile.Name = "btnUpdateFile"
        '
        'btnDeleteFile
        '
        Me.btnDeleteFile.Location = New System.Drawing.Point(680, 170)
        Me.btnDeleteFile.Size = New System.Drawing.Size(90, 25)
        Me.btnDeleteFile.Text = "Delete"
        Me.btnDeleteFile.Name = "btnDeleteFile"
        '
        'gridFiles
        '
        Me.gridFiles.Location = New System.Drawing.Point(10, 255)
        Me.gridFiles.Size = New System.Drawing.Size(860, 270)
        Me.gridFiles.ReadOnly = True
        Me.gridFiles.AllowUserToAddRows = False
        Me.gridFiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridFiles.MultiSelect = False
        Me.gridFiles.Name = "gridFiles"
        '
        'gridUsers
        '
        Me.gridUsers.Location = New System.Drawing.Point(10, 10)
        Me.gridUsers.Size = New System.Drawing.Size(500, 515)
        Me.gridUsers.ReadOnly = True
        Me.gridUsers.AllowUserToAddRows = False
        Me.gridUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridUsers.MultiSelect = False
        Me.gridUsers.Name = "gridUsers"
        '
        'lblUsrName
        '
        Me.lblUsrName.AutoSize = True
        Me.lblUsrName.Location = New System.Drawing.Point(520, 13)
        Me.lblUsrName.Text = "Name"
        Me.lblUsrName.Name = "lblUsrName"
        '
        'txtUsrName
        '
        Me.txtUsrName.Location = New System.Drawing.Point(600, 10)
        Me.txtUsrName.Size = New System.Drawing.Size(200, 20)
        Me.txtUsrName.Name = "txtUsrName"
        '
        'lblUserId
        '
        Me.lblUserId.AutoSize = True
        Me.lblUserId.Location = New System.Drawing.Point(520, 43)
        Me.lblUserId.Text = "Login"
        Me.lblUserId.Name = "lblUserId"
        '
        'txtUserId
        '
        Me.txtUserId.Location = New System.Drawing.Point(600, 40)
        Me.txtUserId.Size = New System.Drawing.Size(200, 20)
        Me.txtUserId.Name = "txtUserId"
        '
        'lblUserPwd
        '
        Me.lblUserPwd.AutoSize = True
        Me.lblUserPwd.Location = New System.Drawing.Point(520, 73)
        Me.lblUserPwd.Text = "Password"
        Me.lblUserPwd.Name = "lblUserPwd"
        '
        'txtUserPwd
        '
        Me.txtUserPwd.Location = New System.Drawing.Point(600, 70)
        Me.txtUserPwd.Size = New System.Drawing.Size(200, 20)
        Me.txtUserPwd.Name = "txtUserPwd"
        '
        'chkAllowAdd
        '
        Me.chkAllowAdd.AutoSize = True
        Me.chkAllowAdd.Location = New System.Drawing.Point(600, 100)
        Me.chkAllowAdd.Text = "May add"
        Me.chkAllowAdd.Name = "chkAllowAdd"
        '
        'chkAlowUpdate
        '
        Me.chkAlowUpdate.AutoSize = True
        Me.chkAlowUpdate.Location = New System.Drawing.Point(600, 125)
        Me.chkAlowUpdate.Text = "May update"
        Me.chkAlowUpdate.Name = "chkAlowUpdate"
        '
        'chkEditImages
        '
        Me.chkEditImages.AutoSize = True
        Me.chkEditImages.Location = New System.Drawing.Point(600, 150)
        Me.chkEditImages.Text = "May edit images"
        Me.chkEditImages.Name = "chkEditImages"
        '
        'chkAllowDelete
        '
        Me.chkAllowDelete.AutoSize = True
        Me.chkAllowDelete.Location = New System.Drawing.Point(600, 175)
        Me.chkAllowDelete.Text = "May delete"
        Me.chkAllowDelete.Name = "chkAllowDelete"
        '
        'chkAdminPassword
        '
        Me.chkAdminPassword.AutoSize = True
        Me.chkAdminPassword.Location = New System.Drawing.Point(600, 200)
        Me.chkAdminPassword.Text = "Change the admin password"
        Me.chkAdminPassword.Name = "chkAdminPassword"
        '
        'btnAddUser
        '
        Me.btnAddUser.Location = New System.Drawing.Point(520, 235)
        Me.btnAddUser.Size = New System.Drawing.Size(80, 25)
        Me.btnAddUser.Text = "Add"
        Me.btnAddUser.Name = "btnAddUser"
        '
        'btnEditUser
        '
        Me.btnEditUser.Location = New System.Drawing.Point(610, 235)
        Me.btnEditUser.Size = New System.Drawing.Size(80, 25)
        Me.btnEditUser.Text = "Edit"
        Me.btnEditUser.Name = "btnEditUser"
        '
        'btnChangePassword
        '
        Me.btnChangePassword.Location = New System.Drawing.Point(700, 235)
        Me.btnChangePassword.Size = New System.Drawing.Size(120, 25)
        Me.btnChangePassword.Text = "Change password"
        Me.btnChangePassword.Name = "btnChangePassword"
        '
        'lblUsersAddGroups
        '
        Me.lblUsersAddGroups.AutoSize = True
        Me.lblUsersAddGroups.Location = New System.Drawing.Point(10, 13)
        Me.lblUsersAddGroups.Text = "Users add groups"
        Me.lblUsersAddGroups.Name = "lblUsersAddGroups"
        '
        'txtUsersAddGroups
        '
        Me.txtUsersAddGroups.Location = New System.Drawing.Point(150, 10)
        Me.txtUsersAddGroups.Size = New System.Drawing.Size(250, 20)
        Me.txtUsersAddGroups.Name = "txtUsersAddGroups"
        '
        'lblImageStamp
        '
        Me.lblImageStamp.AutoSize = True
        Me.lblImageStamp.Location = New System.Drawing.Point(10, 43)
        Me.lblImageStamp.Text = "Image stamp"
        Me.lblImageStamp.Name = "lblImageStamp"
        '
        'txtImageStamp
        '
        Me.txtImageStamp.Location = New System.Drawing.Point(150, 40)
        Me.txtImageStamp.Size = New System.Drawing.Size(250, 20)
        Me.txtImageStamp.Name = "txtImageStamp"
        '
        'lblImageStampPath
        '
        Me.lblImageStampPath.AutoSize = True
        Me.lblImageStampPath.Location = New System.Drawing.Point(10, 73)
        Me.lblImageStampPath.Text = "Stamp image path"
        Me.lblImageStampPath.Name = "lblImageStampPath"
        '
        'txtImageStampPath
        '
        Me.txtImageStampPath.Location = New System.Drawing.Point(150, 70)
        Me.txtImageStampPath.Size = New System.Drawing.Size(250, 20)
        Me.txtImageStampPath.Name = "txtImageStampPath"
        '
        'lblImageStampPX
        '
        Me.lblImageStampPX.AutoSize = True
        Me.lblImageStampPX.Location = New System.Drawing.Point(10, 103)
        Me.lblImageStampPX.Text = "Stamp X"
        Me.lblImageStampPX.Name = "lblImageStampPX"
        '
        'txtImageStampPX
        '
        Me.txtImageStampPX.Location = New System.Drawing.Point(150, 100)
        Me.txtImageStampPX.Size = New System.Drawing.Size(250, 20)
        Me.txtImageStampPX.Name = "txtImageStampPX"
        '
        'lblImageStampPY
        '
        Me.lblImageStampPY.AutoSize = True
        Me.lblImageStampPY.Location = New System.Drawing.Point(10, 133)
        Me.lblImageStampPY.Text = "Stamp Y"
        Me.lblImageStampPY.Name = "lblImageStampPY"
        '
        'txtImageStampPY
        '
        Me.txtImageStampPY.Location = New System.Drawing.Point(150, 130)
        Me.txtImageStampPY.Size = New System.Drawing.Size(250, 20)
        Me.txtImageStampPY.Name = "txtImageStampPY"
        '
        'lblImageStampWidth
        '
        Me.lblImageStampWidth.AutoSize = True
        Me.lblImageStampWidth.Location = New System.Drawing.Point(10, 163)
        Me.lblImageStampWidth.Text = "Stamp width"
        Me.lblImageStampWidth.Name = "lblImageStampWidth"
        '
        'txtImageStampWidth
        '
        Me.txtImageStampWidth.Location = New System.Drawing.Point(150, 160)
        Me.txtImageStampWidth.Size = New System.Drawing.Size(250, 20)
        Me.txtImageStampWidth.Name = "txtImageStampWidth"
        '
        'lblImageStampHight
        '
        Me.lblImageStampHight.AutoSize = True
        Me.lblImageStampHight.Location = New System.Drawing.Point(10, 193)
        Me.lblImageStampHight.Text = "Stamp height"
        Me.lblImageStampHight.Name = "lblImageStampHight"
        '
        'txtImageStampHight
        '
        Me.txtImageStampHight.Location = New System.Drawing.Point(150, 190)
        Me.txtImageStampHight.Size = New System.Drawing.Size(250, 20)
        Me.txtImageStampHight.Name = "txtImageStampHight"
        '
        'lblWatermark
        '
        Me.lblWatermark.AutoSize = True
        Me.lblWatermark.Location = New System.Drawing.Point(10, 223)
        Me.lblWatermark.Text = "Watermark"
        Me.lblWatermark.Name = "lblWatermark"
        '
        'txtWatermark
        '
        Me.txtWatermark.Location = New System.Drawing.Point(150, 220)
        Me.txtWatermark.Size = New System.Drawing.Size(250, 20)
        Me.txtWatermark.Name = "txtWatermark"
        '
        'lblWatermarkText
        '
        Me.lblWatermarkText.AutoSize = True
        Me.lblWatermarkText.Location = New System.Drawing.Point(10, 253)
        Me.lblWatermarkText.Text = "Watermark text"
        Me.lblWatermarkText.Name = "lblWatermarkText"
        '
        'txtWatermarkText
        '
        Me.txtWatermarkText.Location = New System.Drawing.Point(150, 250)
        Me.txtWatermarkText.Size = New System.Drawing.Size(250, 20)
        Me.txtWatermarkText.Name = "txtWatermarkText"
        '
        'lblWatermarkPX
        '
        Me.lblWatermarkPX.AutoSize = True
        Me.lblWatermarkPX.Location = New System.Drawing.Point(10, 283)
        Me.lblWatermarkPX.Text = "Watermark X"
        Me.lblWatermarkPX.Name = "lblWatermarkPX"
        '
        'txtWatermarkPX
        '
        Me.txtWatermarkPX.Location = New System.Drawing.Point(150, 280)
        Me.txtWatermarkPX.Size = New System.Drawing.Size(250, 20)
        Me.txtWatermarkPX.Name = "txtWatermarkPX"
        '
        'lblWatermarkPY
        '
        Me.lblWatermarkPY.AutoSize = True
        Me.lblWatermarkPY.Location = New System.Drawing.Point(10, 313)
        Me.lblWatermarkPY.Text = "Watermark Y"
        Me.lblWatermarkPY.Name = "lblWatermarkPY"
        '
        'txtWatermarkPY
        '
        Me.txtWatermarkPY.Location = New System.Drawing.Point(150, 310)
        Me.txtWatermarkPY.Size = New System.Drawing.Size(250, 20)
        Me.txtWatermarkPY.Name = "txtWatermarkPY"
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.Location = New System.Drawing.Point(150, 350)
        Me.btnSaveSettings.Size = New System.Drawing.Size(90, 25)
        Me.btnSaveSettings.Text = "Save"
        Me.btnSaveSettings.Name = "btnSaveSettings"
        '
        'Form_Scanner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 561)
        Me.Controls.Add(Me.Tabs)
        Me.Name = "Form_Scanner"
        Me.Text = "Scanner"
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tabs.ResumeLayout(False)
        Me.tabFiles.ResumeLayout(False)
        Me.tabFiles.PerformLayout()
        Me.tabUsers.ResumeLayout(False)
        Me.tabUsers.PerformLayout()
        Me.tabSettings.ResumeLayout(False)
        Me.tabSettings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tabs As System.Windows.Forms.TabControl
    Friend WithEvents tabFiles As System.Windows.Forms.TabPage
    Friend WithEvents tabUsers As System.Windows.Forms.TabPage
    Friend WithEvents tabSettings As System.Windows.Forms.TabPage
    Friend WithEvents btnScan As System.Windows.Forms.Button
    Friend WithEvents btnRemoveImage As System.Windows.Forms.Button
    Friend WithEvents lstImages As System.Windows.Forms.ListBox
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDocNo As System.Windows.Forms.Label
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveFiles As System.Windows.Forms.Button
    Friend WithEvents btnUpdateFile As System.Windows.Forms.Button
    Friend WithEvents btnDeleteFile As System.Windows.Forms.Button
    Friend WithEvents gridFiles As System.Windows.Forms.DataGridView
    Friend WithEvents gridUsers As System.Windows.Forms.DataGridView
    Friend WithEvents lblUsrName As System.Windows.Forms.Label
    Friend WithEvents txtUsrName As System.Windows.Forms.TextBox
    Friend WithEvents lblUserId As System.Windows.Forms.Label
    Friend WithEvents txtUserId As System.Windows.Forms.TextBox
    Friend WithEvents lblUserPwd As System.Windows.Forms.Label
    Friend WithEvents txtUserPwd As System.Windows.Forms.TextBox
    Friend WithEvents chkAllowAdd As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlowUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkEditImages As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowDelete As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdminPassword As System.Windows.Forms.CheckBox
    Friend WithEvents btnAddUser As System.Windows.Forms.Button
    Friend WithEvents btnEditUser As System.Windows.Forms.Button
    Friend WithEvents btnChangePassword As System.Windows.Forms.Button
    Friend WithEvents lblUsersAddGroups As System.Windows.Forms.Label
    Friend WithEvents txtUsersAddGroups As System.Windows.Forms.TextBox
    Friend WithEvents lblImageStamp As System.Windows.Forms.Label
    Friend WithEvents txtImageStamp As System.Windows.Forms.TextBox
    Friend WithEvents lblImageStampPath As System.Windows.Forms.Label
    Friend WithEvents txtImageStampPath As System.Windows.Forms.TextBox
    Friend WithEvents lblImageStampPX As System.Windows.Forms.Label
    Friend WithEvents txtImageStampPX As System.Windows.Forms.TextBox
    Friend WithEvents lblImageStampPY As System.Windows.Forms.Label
    Friend WithEvents txtImageStampPY As System.Windows.Forms.TextBox
    Friend WithEvents lblImageStampWidth As System.Windows.Forms.Label
    Friend WithEvents txtImageStampWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblImageStampHight As System.Windows.Forms.Label
    Friend WithEvents txtImageStampHight As System.Windows.Forms.TextBox
    Friend WithEvents lblWatermark As System.Windows.Forms.Label
    Friend WithEvents txtWatermark As System.Windows.Forms.TextBox
    Friend WithEvents lblWatermarkText As System.Windows.Forms.Label
    Friend WithEvents txtWatermarkText As System.Windows.Forms.TextBox
    Friend WithEvents lblWatermarkPX As System.Windows.Forms.Label
    Friend WithEvents txtWatermarkPX As System.Windows.Forms.TextBox
    Friend WithEvents lblWatermarkPY As System.Windows.Forms.Label
    Friend WithEvents txtWatermarkPY As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveSettings As System.Windows.Forms.Button
End Class
