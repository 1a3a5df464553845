<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingForm))
        Me.niSmoozoom = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.menuSmoozoom = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuItemSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuItemMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemNormalMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemPresentationMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuItemZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuItemX10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemX8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemX6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemX5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemX4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemX3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemX2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemX15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemX1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuItemExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabSetting = New System.Windows.Forms.TabControl()
        Me.tabpageHotKey = New System.Windows.Forms.TabPage()
        Me.groupHotKey = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCommandDescription = New System.Windows.Forms.Label()
        Me.lblHotKeyInput = New System.Windows.Forms.Label()
        Me.hotKeyInput = New Cyvelio.Windows.Forms.Hotkey()
        Me.lblCommand = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.btnSetHotKey = New System.Windows.Forms.Button()
        Me.commandListView = New System.Windows.Forms.ListView()
        Me.chCommand = New System.Windows.Forms.ColumnHeader()
        Me.chHotKey = New System.Windows.Forms.ColumnHeader()
        Me.tabpageAdvanced = New System.Windows.Forms.TabPage()
        Me.ForVistaGroup = New System.Windows.Forms.GroupBox()
        Me.chkUseStretch = New System.Windows.Forms.CheckBox()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.tabpageSavePath = New System.Windows.Forms.TabPage()
        Me.txtSavePath = New System.Windows.Forms.TextBox()
        Me.btnSavePathOpen = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.menuSmoozoom.SuspendLayout()
        Me.tabSetting.SuspendLayout()
        Me.tabpageHotKey.SuspendLayout()
        Me.groupHotKey.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tabpageAdvanced.SuspendLayout()
        Me.ForVistaGroup.SuspendLayout()
        Me.tabpageSavePath.SuspendLayout()
        Me.SuspendLayout()
        '
        'niSmoozoom
        '
        resources.ApplyResources(Me.niSmoozoom, "niSmoozoom")
        Me.niSmoozoom.ContextMenuStrip = Me.menuSmoozoom
        Me.niSmoozoom.Icon = Nothing
        '
        'menuSmoozoom
        '
        Me.menuSmoozoom.AccessibleDescription = Nothing
        Me.menuSmoozoom.AccessibleName = Nothing
        resources.ApplyResources(Me.menuSmoozoom, "menuSmoozoom")
        Me.menuSmoozoom.BackgroundImage = Nothing
        Me.menuSmoozoom.Font = Nothing
        Me.menuSmoozoom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuItemSetting, Me.ToolStripMenuItem1, Me.mnuItemMode, Me.ToolStripMenuItem2, Me.mnuItemZoomIn, Me.mnuItemZoomOut, Me.ToolStripSeparator1, Me.mnuItemX10, Me.mnuItemX8, Me.mnuItemX6, Me.mnuItemX5, Me.mnuItemX4, Me.mnuItemX3, Me.mnuItemX2, Me.mnuItemX15, Me.mnuItemX1, Me.ToolStripMenuItem3, Me.mnuItemExit})
        Me.menuSmoozoom.Name = "ContextMenuStrip1"
        '
        'mnuItemSetting
        '
        Me.mnuItemSetting.AccessibleDescription = Nothing
        Me.mnuItemSetting.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemSetting, "mnuItemSetting")
        Me.mnuItemSetting.BackgroundImage = Nothing
        Me.mnuItemSetting.Name = "mnuItemSetting"
        Me.mnuItemSetting.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.AccessibleDescription = Nothing
        Me.ToolStripMenuItem1.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'mnuItemMode
        '
        Me.mnuItemMode.AccessibleDescription = Nothing
        Me.mnuItemMode.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemMode, "mnuItemMode")
        Me.mnuItemMode.BackgroundImage = Nothing
        Me.mnuItemMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuItemNormalMode, Me.mnuItemPresentationMode})
        Me.mnuItemMode.Name = "mnuItemMode"
        Me.mnuItemMode.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemNormalMode
        '
        Me.mnuItemNormalMode.AccessibleDescription = Nothing
        Me.mnuItemNormalMode.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemNormalMode, "mnuItemNormalMode")
        Me.mnuItemNormalMode.BackgroundImage = Nothing
        Me.mnuItemNormalMode.Name = "mnuItemNormalMode"
        Me.mnuItemNormalMode.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemPresentationMode
        '
        Me.mnuItemPresentationMode.AccessibleDescription = Nothing
        Me.mnuItemPresentationMode.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemPresentationMode, "mnuItemPresentationMode")
        Me.mnuItemPresentationMode.BackgroundImage = Nothing
        Me.mnuItemPresentationMode.Name = "mnuItemPresentationMode"
        Me.mnuItemPresentationMode.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.AccessibleDescription = Nothing
        Me.ToolStripMenuItem2.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'mnuItemZoomIn
        '
        Me.mnuItemZoomIn.AccessibleDescription = Nothing
        Me.mnuItemZoomIn.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemZoomIn, "mnuItemZoomIn")
        Me.mnuItemZoomIn.BackgroundImage = Nothing
        Me.mnuItemZoomIn.Name = "mnuItemZoomIn"
        Me.mnuItemZoomIn.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemZoomOut
        '
        Me.mnuItemZoomOut.AccessibleDescription = Nothing
        Me.mnuItemZoomOut.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemZoomOut, "mnuItemZoomOut")
        Me.mnuItemZoomOut.BackgroundImage = Nothing
        Me.mnuItemZoomOut.Name = "mnuItemZoomOut"
        Me.mnuItemZoomOut.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AccessibleDescription = Nothing
        Me.ToolStripSeparator1.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'mnuItemX10
        '
        Me.mnuItemX10.AccessibleDescription = Nothing
        Me.mnuItemX10.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemX10, "mnuItemX10")
        Me.mnuItemX10.BackgroundImage = Nothing
        Me.mnuItemX10.Name = "mnuItemX10"
        Me.mnuItemX10.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemX8
        '
        Me.mnuItemX8.AccessibleDescription = Nothing
        Me.mnuItemX8.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemX8, "mnuItemX8")
        Me.mnuItemX8.BackgroundImage = Nothing
        Me.mnuItemX8.Name = "mnuItemX8"
        Me.mnuItemX8.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemX6
        '
        Me.mnuItemX6.AccessibleDescription = Nothing
        Me.mnuItemX6.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemX6, "mnuItemX6")
        Me.mnuItemX6.BackgroundImage = Nothing
        Me.mnuItemX6.Name = "mnuItemX6"
        Me.mnuItemX6.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemX5
        '
        Me.mnuItemX5.AccessibleDescription = Nothing
        Me.mnuItemX5.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemX5, "mnuItemX5")
        Me.mnuItemX5.BackgroundImage = Nothing
        Me.mnuItemX5.Name = "mnuItemX5"
        Me.mnuItemX5.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemX4
        '
        Me.mnuItemX4.AccessibleDescription = Nothing
        Me.mnuItemX4.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemX4, "mnuItemX4")
        Me.mnuItemX4.BackgroundImage = Nothing
        Me.mnuItemX4.Name = "mnuItemX4"
        Me.mnuItemX4.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemX3
        '
        Me.mnuItemX3.AccessibleDescription = Nothing
        Me.mnuItemX3.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemX3, "mnuItemX3")
        Me.mnuItemX3.BackgroundImage = Nothing
        Me.mnuItemX3.Name = "mnuItemX3"
        Me.mnuItemX3.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemX2
        '
        Me.mnuItemX2.AccessibleDescription = Nothing
        Me.mnuItemX2.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemX2, "mnuItemX2")
        Me.mnuItemX2.BackgroundImage = Nothing
        Me.mnuItemX2.Name = "mnuItemX2"
        Me.mnuItemX2.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemX15
        '
        Me.mnuItemX15.AccessibleDescription = Nothing
        Me.mnuItemX15.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemX15, "mnuItemX15")
        Me.mnuItemX15.BackgroundImage = Nothing
        Me.mnuItemX15.Name = "mnuItemX15"
        Me.mnuItemX15.ShortcutKeyDisplayString = Nothing
        '
        'mnuItemX1
        '
        Me.mnuItemX1.AccessibleDescription = Nothing
        Me.mnuItemX1.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemX1, "mnuItemX1")
        Me.mnuItemX1.BackgroundImage = Nothing
        Me.mnuItemX1.Name = "mnuItemX1"
        Me.mnuItemX1.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.AccessibleDescription = Nothing
        Me.ToolStripMenuItem3.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        '
        'mnuItemExit
        '
        Me.mnuItemExit.AccessibleDescription = Nothing
        Me.mnuItemExit.AccessibleName = Nothing
        resources.ApplyResources(Me.mnuItemExit, "mnuItemExit")
        Me.mnuItemExit.BackgroundImage = Nothing
        Me.mnuItemExit.Name = "mnuItemExit"
        Me.mnuItemExit.ShortcutKeyDisplayString = Nothing
        '
        'tabSetting
        '
        Me.tabSetting.AccessibleDescription = Nothing
        Me.tabSetting.AccessibleName = Nothing
        resources.ApplyResources(Me.tabSetting, "tabSetting")
        Me.tabSetting.BackgroundImage = Nothing
        Me.tabSetting.Controls.Add(Me.tabpageHotKey)
        Me.tabSetting.Controls.Add(Me.tabpageAdvanced)
        Me.tabSetting.Controls.Add(Me.tabpageSavePath)
        Me.tabSetting.Name = "tabSetting"
        Me.tabSetting.SelectedIndex = 0
        '
        'tabpageHotKey
        '
        Me.tabpageHotKey.AccessibleDescription = Nothing
        Me.tabpageHotKey.AccessibleName = Nothing
        resources.ApplyResources(Me.tabpageHotKey, "tabpageHotKey")
        Me.tabpageHotKey.BackgroundImage = Nothing
        Me.tabpageHotKey.Controls.Add(Me.groupHotKey)
        Me.tabpageHotKey.Controls.Add(Me.commandListView)
        Me.tabpageHotKey.Font = Nothing
        Me.tabpageHotKey.Name = "tabpageHotKey"
        Me.tabpageHotKey.UseVisualStyleBackColor = True
        '
        'groupHotKey
        '
        Me.groupHotKey.AccessibleDescription = Nothing
        Me.groupHotKey.AccessibleName = Nothing
        resources.ApplyResources(Me.groupHotKey, "groupHotKey")
        Me.groupHotKey.BackgroundImage = Nothing
        Me.groupHotKey.Controls.Add(Me.TableLayoutPanel1)
        Me.groupHotKey.Controls.Add(Me.lblDescription)
        Me.groupHotKey.Controls.Add(Me.btnSetHotKey)
        Me.groupHotKey.Name = "groupHotKey"
        Me.groupHotKey.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AccessibleDescription = Nothing
        Me.TableLayoutPanel1.AccessibleName = Nothing
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.BackgroundImage = Nothing
        Me.TableLayoutPanel1.Controls.Add(Me.lblCommandDescription, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblHotKeyInput, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.hotKeyInput, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCommand, 0, 0)
        Me.TableLayoutPanel1.Font = Nothing
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblCommandDescription
        '
        Me.lblCommandDescription.AccessibleDescription = Nothing
        Me.lblCommandDescription.AccessibleName = Nothing
        resources.ApplyResources(Me.lblCommandDescription, "lblCommandDescription")
        Me.lblCommandDescription.Font = Nothing
        Me.lblCommandDescription.Name = "lblCommandDescription"
        '
        'lblHotKeyInput
        '
        Me.lblHotKeyInput.AccessibleDescription = Nothing
        Me.lblHotKeyInput.AccessibleName = Nothing
        resources.ApplyResources(Me.lblHotKeyInput, "lblHotKeyInput")
        Me.lblHotKeyInput.Font = Nothing
        Me.lblHotKeyInput.Name = "lblHotKeyInput"
        '
        'hotKeyInput
        '
        Me.hotKeyInput.AccessibleDescription = Nothing
        Me.hotKeyInput.AccessibleName = Nothing
        resources.ApplyResources(Me.hotKeyInput, "hotKeyInput")
        Me.hotKeyInput.BackColor = System.Drawing.Color.White
        Me.hotKeyInput.BackgroundImage = Nothing
        Me.hotKeyInput.Font = Nothing
        Me.hotKeyInput.Hotkey = System.Windows.Forms.Keys.None
        Me.hotKeyInput.Name = "hotKeyInput"
        '
        'lblCommand
        '
        Me.lblCommand.AccessibleDescription = Nothing
        Me.lblCommand.AccessibleName = Nothing
        resources.ApplyResources(Me.lblCommand, "lblCommand")
        Me.lblCommand.Font = Nothing
        Me.lblCommand.Name = "lblCommand"
        '
        'lblDescription
        '
        Me.lblDescription.AccessibleDescription = Nothing
        Me.lblDescription.AccessibleName = Nothing
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.Name = "lblDescription"
        '
        'btnSetHotKey
        '
        Me.btnSetHotKey.AccessibleDescription = Nothing
        Me.btnSetHotKey.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSetHotKey, "btnSetHotKey")
        Me.btnSetHotKey.BackgroundImage = Nothing
        Me.btnSetHotKey.Name = "btnSetHotKey"
        Me.btnSetHotKey.UseVisualStyleBackColor = True
        '
        'commandListView
        '
        Me.commandListView.AccessibleDescription = Nothing
        Me.commandListView.AccessibleName = Nothing
        resources.ApplyResources(Me.commandListView, "commandListView")
        Me.commandListView.BackgroundImage = Nothing
        Me.commandListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chCommand, Me.chHotKey})
        Me.commandListView.FullRowSelect = True
        Me.commandListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.commandListView.HideSelection = False
        Me.commandListView.MultiSelect = False
        Me.commandListView.Name = "commandListView"
        Me.commandListView.UseCompatibleStateImageBehavior = False
        Me.commandListView.View = System.Windows.Forms.View.Details
        '
        'chCommand
        '
        resources.ApplyResources(Me.chCommand, "chCommand")
        '
        'chHotKey
        '
        resources.ApplyResources(Me.chHotKey, "chHotKey")
        '
        'tabpageAdvanced
        '
        Me.tabpageAdvanced.AccessibleDescription = Nothing
        Me.tabpageAdvanced.AccessibleName = Nothing
        resources.ApplyResources(Me.tabpageAdvanced, "tabpageAdvanced")
        Me.tabpageAdvanced.BackgroundImage = Nothing
        Me.tabpageAdvanced.Controls.Add(Me.ForVistaGroup)
        Me.tabpageAdvanced.Font = Nothing
        Me.tabpageAdvanced.Name = "tabpageAdvanced"
        Me.tabpageAdvanced.UseVisualStyleBackColor = True
        '
        'ForVistaGroup
        '
        Me.ForVistaGroup.AccessibleDescription = Nothing
        Me.ForVistaGroup.AccessibleName = Nothing
        resources.ApplyResources(Me.ForVistaGroup, "ForVistaGroup")
        Me.ForVistaGroup.BackgroundImage = Nothing
        Me.ForVistaGroup.Controls.Add(Me.chkUseStretch)
        Me.ForVistaGroup.Controls.Add(Me.lblNotice)
        Me.ForVistaGroup.Font = Nothing
        Me.ForVistaGroup.Name = "ForVistaGroup"
        Me.ForVistaGroup.TabStop = False
        '
        'chkUseStretch
        '
        Me.chkUseStretch.AccessibleDescription = Nothing
        Me.chkUseStretch.AccessibleName = Nothing
        resources.ApplyResources(Me.chkUseStretch, "chkUseStretch")
        Me.chkUseStretch.BackgroundImage = Nothing
        Me.chkUseStretch.Font = Nothing
        Me.chkUseStretch.Name = "chkUseStretch"
        Me.chkUseStretch.UseVisualStyleBackColor = True
        '
        'lblNotice
        '
        Me.lblNotice.AccessibleDescription = Nothing
        Me.lblNotice.AccessibleName = Nothing
        resources.ApplyResources(Me.lblNotice, "lblNotice")
        Me.lblNotice.Font = Nothing
        Me.lblNotice.Name = "lblNotice"
        '
        'tabpageSavePath
        '
        Me.tabpageSavePath.AccessibleDescription = Nothing
        Me.tabpageSavePath.AccessibleName = Nothing
        resources.ApplyResources(Me.tabpageSavePath, "tabpageSavePath")
        Me.tabpageSavePath.BackgroundImage = Nothing
        Me.tabpageSavePath.Controls.Add(Me.txtSavePath)
        Me.tabpageSavePath.Controls.Add(Me.btnSavePathOpen)
        Me.tabpageSavePath.Font = Nothing
        Me.tabpageSavePath.Name = "tabpageSavePath"
        Me.tabpageSavePath.UseVisualStyleBackColor = True
        '
        'txtSavePath
        '
        Me.txtSavePath.AccessibleDescription = Nothing
        Me.txtSavePath.AccessibleName = Nothing
        resources.ApplyResources(Me.txtSavePath, "txtSavePath")
        Me.txtSavePath.BackgroundImage = Nothing
        Me.txtSavePath.Font = Nothing
        Me.txtSavePath.Name = "txtSavePath"
        Me.txtSavePath.ReadOnly = True
        '
        'btnSavePathOpen
        '
        Me.btnSavePathOpen.AccessibleDescription = Nothing
        Me.btnSavePathOpen.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSavePathOpen, "btnSavePathOpen")
        Me.btnSavePathOpen.BackgroundImage = Nothing
        Me.btnSavePathOpen.Font = Nothing
        Me.btnSavePathOpen.Name = "btnSavePathOpen"
        Me.btnSavePathOpen.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = Nothing
        Me.btnCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackgroundImage = Nothing
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.AccessibleDescription = Nothing
        Me.btnOK.AccessibleName = Nothing
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackgroundImage = Nothing
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'SettingForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tabSetting)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.menuSmoozoom.ResumeLayout(False)
        Me.tabSetting.ResumeLayout(False)
        Me.tabpageHotKey.ResumeLayout(False)
        Me.groupHotKey.ResumeLayout(False)
        Me.groupHotKey.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tabpageAdvanced.ResumeLayout(False)
        Me.ForVistaGroup.ResumeLayout(False)
        Me.ForVistaGroup.PerformLayout()
        Me.tabpageSavePath.ResumeLayout(False)
        Me.tabpageSavePath.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents niSmoozoom As System.Windows.Forms.NotifyIcon
    Private WithEvents chCommand As System.Windows.Forms.ColumnHeader
    Private WithEvents chHotKey As System.Windows.Forms.ColumnHeader
    Private WithEvents tabSetting As System.Windows.Forms.TabControl
    Private WithEvents commandListView As System.Windows.Forms.ListView
    Private WithEvents tabpageHotKey As System.Windows.Forms.TabPage
    Private WithEvents hotKeyInput As Cyvelio.Windows.Forms.Hotkey
    Private WithEvents lblCommandDescription As System.Windows.Forms.Label
    Private WithEvents lblHotKeyInput As System.Windows.Forms.Label
    Private WithEvents lblCommand As System.Windows.Forms.Label
    Private WithEvents btnSetHotKey As System.Windows.Forms.Button
    Private WithEvents groupHotKey As System.Windows.Forms.GroupBox
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents lblDescription As System.Windows.Forms.Label
    Private WithEvents menuSmoozoom As System.Windows.Forms.ContextMenuStrip
    Private WithEvents mnuItemSetting As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemZoomIn As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemZoomOut As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemX10 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemX8 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemX6 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemX5 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemX4 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemX3 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemX2 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemX15 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemX1 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemExit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuItemMode As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemNormalMode As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuItemPresentationMode As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tabpageAdvanced As System.Windows.Forms.TabPage
    Private WithEvents tabpageSavePath As System.Windows.Forms.TabPage
    Private WithEvents btnSavePathOpen As System.Windows.Forms.Button
    Private WithEvents txtSavePath As System.Windows.Forms.TextBox
    Private WithEvents chkUseStretch As System.Windows.Forms.CheckBox
    Private WithEvents lblNotice As System.Windows.Forms.Label
    Private WithEvents ForVistaGroup As System.Windows.Forms.GroupBox

End Class
