<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MobilEtiketMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MobilEtiketMain))
        Me.BASLAT = New DevExpress.XtraEditors.SimpleButton()
        Me.KAYDET = New DevExpress.XtraEditors.SimpleButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GOSTERToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CIKISToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MobilEtiket = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.DURDUR = New DevExpress.XtraEditors.SimpleButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.KUCULT = New DevExpress.XtraEditors.SimpleButton()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.YAZICILOKASYONGRID = New DevExpress.XtraGrid.GridControl()
        Me.YAZICILOKASYONGRD = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LOKASYON = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.YAZICI = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RP_YAZICILAR = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RAPOR_BELGE = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RP_DIZAYNLAR = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkLokasyonBazli = New System.Windows.Forms.CheckBox()
        Me.cmbLokasyon = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SearchLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LISTDURUM = New System.Windows.Forms.ListBox()
        Me.MENU.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.YAZICILOKASYONGRID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YAZICILOKASYONGRD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RP_YAZICILAR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RP_DIZAYNLAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.cmbLokasyon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BASLAT
        '
        Me.BASLAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BASLAT.Location = New System.Drawing.Point(352, 0)
        Me.BASLAT.Margin = New System.Windows.Forms.Padding(0)
        Me.BASLAT.Name = "BASLAT"
        Me.BASLAT.Size = New System.Drawing.Size(176, 38)
        Me.BASLAT.TabIndex = 2
        Me.BASLAT.Text = "Başlat"
        '
        'KAYDET
        '
        Me.KAYDET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAYDET.Location = New System.Drawing.Point(176, 0)
        Me.KAYDET.Margin = New System.Windows.Forms.Padding(0)
        Me.KAYDET.Name = "KAYDET"
        Me.KAYDET.Size = New System.Drawing.Size(176, 38)
        Me.KAYDET.TabIndex = 3
        Me.KAYDET.Text = "Kaydet"
        '
        'Timer1
        '
        Me.Timer1.Interval = 30000
        '
        'MENU
        '
        Me.MENU.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GOSTERToolStripMenuItem, Me.CIKISToolStripMenuItem})
        Me.MENU.Name = "ContextMenuStrip1"
        Me.MENU.Size = New System.Drawing.Size(159, 48)
        '
        'GOSTERToolStripMenuItem
        '
        Me.GOSTERToolStripMenuItem.Name = "GOSTERToolStripMenuItem"
        Me.GOSTERToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.GOSTERToolStripMenuItem.Text = "Ekrana al"
        '
        'CIKISToolStripMenuItem
        '
        Me.CIKISToolStripMenuItem.Name = "CIKISToolStripMenuItem"
        Me.CIKISToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.CIKISToolStripMenuItem.Text = "Programdan çık"
        '
        'MobilEtiket
        '
        Me.MobilEtiket.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.MobilEtiket.BalloonTipText = "İşlem başlatıldı"
        Me.MobilEtiket.ContextMenuStrip = Me.MENU
        Me.MobilEtiket.Icon = CType(resources.GetObject("MobilEtiket.Icon"), System.Drawing.Icon)
        Me.MobilEtiket.Text = "MobilEtiket"
        Me.MobilEtiket.Visible = True
        '
        'DURDUR
        '
        Me.DURDUR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DURDUR.Location = New System.Drawing.Point(0, 0)
        Me.DURDUR.Margin = New System.Windows.Forms.Padding(0)
        Me.DURDUR.Name = "DURDUR"
        Me.DURDUR.Size = New System.Drawing.Size(176, 38)
        Me.DURDUR.TabIndex = 5
        Me.DURDUR.Text = "Durdur"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 92.6282!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.371797!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(705, 507)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.DURDUR, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.KAYDET, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.BASLAT, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.KUCULT, 3, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 469)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(705, 38)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'KUCULT
        '
        Me.KUCULT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KUCULT.Location = New System.Drawing.Point(528, 0)
        Me.KUCULT.Margin = New System.Windows.Forms.Padding(0)
        Me.KUCULT.Name = "KUCULT"
        Me.KUCULT.Size = New System.Drawing.Size(177, 38)
        Me.KUCULT.TabIndex = 6
        Me.KUCULT.Text = "Küçült"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 68.78049!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.21951!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel4, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.LISTDURUM, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(701, 465)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.YAZICILOKASYONGRID, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel5, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(478, 461)
        Me.TableLayoutPanel4.TabIndex = 4
        '
        'YAZICILOKASYONGRID
        '
        Me.YAZICILOKASYONGRID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YAZICILOKASYONGRID.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(2)
        Me.YAZICILOKASYONGRID.Location = New System.Drawing.Point(2, 26)
        Me.YAZICILOKASYONGRID.MainView = Me.YAZICILOKASYONGRD
        Me.YAZICILOKASYONGRID.Margin = New System.Windows.Forms.Padding(2)
        Me.YAZICILOKASYONGRID.Name = "YAZICILOKASYON"
        Me.YAZICILOKASYONGRID.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RP_YAZICILAR, Me.RP_DIZAYNLAR})
        Me.YAZICILOKASYONGRID.Size = New System.Drawing.Size(474, 433)
        Me.YAZICILOKASYONGRID.TabIndex = 2
        Me.YAZICILOKASYONGRID.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.YAZICILOKASYONGRD})
        '
        'YAZICILOKASYONGRD
        '
        Me.YAZICILOKASYONGRD.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ID, Me.LOKASYON, Me.YAZICI, Me.RAPOR_BELGE})
        Me.YAZICILOKASYONGRD.GridControl = Me.YAZICILOKASYONGRID
        Me.YAZICILOKASYONGRD.Name = "YAZICILOKASYONGRD"
        Me.YAZICILOKASYONGRD.OptionsView.ShowGroupPanel = False
        '
        'ID
        '
        Me.ID.Caption = "ID"
        Me.ID.FieldName = "ID"
        Me.ID.Name = "ID"
        '
        'LOKASYON
        '
        Me.LOKASYON.Caption = "LOKASYON"
        Me.LOKASYON.FieldName = "LOKASYON"
        Me.LOKASYON.Name = "LOKASYON"
        Me.LOKASYON.OptionsColumn.AllowEdit = False
        Me.LOKASYON.Visible = True
        Me.LOKASYON.VisibleIndex = 0
        '
        'YAZICI
        '
        Me.YAZICI.Caption = "YAZICI"
        Me.YAZICI.ColumnEdit = Me.RP_YAZICILAR
        Me.YAZICI.FieldName = "YAZICI"
        Me.YAZICI.Name = "YAZICI"
        Me.YAZICI.Visible = True
        Me.YAZICI.VisibleIndex = 1
        '
        'RP_YAZICILAR
        '
        Me.RP_YAZICILAR.AutoHeight = False
        Me.RP_YAZICILAR.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RP_YAZICILAR.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("YAZICIAD", "YAZICIAD", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.Default), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("YAZICI", "YAZICI")})
        Me.RP_YAZICILAR.DisplayMember = "YAZICIAD"
        Me.RP_YAZICILAR.Name = "RP_YAZICILAR"
        Me.RP_YAZICILAR.ValueMember = "YAZICI"
        '
        'RAPOR_BELGE
        '
        Me.RAPOR_BELGE.Caption = "RAPOR"
        Me.RAPOR_BELGE.ColumnEdit = Me.RP_DIZAYNLAR
        Me.RAPOR_BELGE.FieldName = "RAPOR_BELGE"
        Me.RAPOR_BELGE.Name = "RAPOR_BELGE"
        Me.RAPOR_BELGE.Visible = True
        Me.RAPOR_BELGE.VisibleIndex = 2
        '
        'RP_DIZAYNLAR
        '
        Me.RP_DIZAYNLAR.AutoHeight = False
        Me.RP_DIZAYNLAR.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RP_DIZAYNLAR.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("ID", "ID", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.Default), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("DIZAYN_AD", "DIZAYN_AD")})
        Me.RP_DIZAYNLAR.DisplayMember = "DIZAYN_AD"
        Me.RP_DIZAYNLAR.Name = "RP_DIZAYNLAR"
        Me.RP_DIZAYNLAR.ValueMember = "ID"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 353.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.chkLokasyonBazli, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.cmbLokasyon, 1, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(478, 24)
        Me.TableLayoutPanel5.TabIndex = 3
        '
        'chkLokasyonBazli
        '
        Me.chkLokasyonBazli.AutoSize = True
        Me.chkLokasyonBazli.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkLokasyonBazli.Enabled = False
        Me.chkLokasyonBazli.Location = New System.Drawing.Point(2, 2)
        Me.chkLokasyonBazli.Margin = New System.Windows.Forms.Padding(2)
        Me.chkLokasyonBazli.Name = "chkLokasyonBazli"
        Me.chkLokasyonBazli.Size = New System.Drawing.Size(121, 20)
        Me.chkLokasyonBazli.TabIndex = 4
        Me.chkLokasyonBazli.Text = "Lokasyon Bazlı Çalış"
        Me.chkLokasyonBazli.UseVisualStyleBackColor = True
        '
        'cmbLokasyon
        '
        Me.cmbLokasyon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbLokasyon.Enabled = False
        Me.cmbLokasyon.Location = New System.Drawing.Point(127, 2)
        Me.cmbLokasyon.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbLokasyon.Name = "cmbLokasyon"
        Me.cmbLokasyon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbLokasyon.Properties.DisplayMember = "AD"
        Me.cmbLokasyon.Properties.NullText = ""
        Me.cmbLokasyon.Properties.PopupSizeable = False
        Me.cmbLokasyon.Properties.ValueMember = "ID"
        Me.cmbLokasyon.Properties.View = Me.SearchLookUpEdit1View
        Me.cmbLokasyon.Size = New System.Drawing.Size(349, 20)
        Me.cmbLokasyon.TabIndex = 5
        '
        'SearchLookUpEdit1View
        '
        Me.SearchLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.SearchLookUpEdit1View.Name = "SearchLookUpEdit1View"
        Me.SearchLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'LISTDURUM
        '
        Me.LISTDURUM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LISTDURUM.FormattingEnabled = True
        Me.LISTDURUM.Location = New System.Drawing.Point(484, 2)
        Me.LISTDURUM.Margin = New System.Windows.Forms.Padding(2)
        Me.LISTDURUM.Name = "LISTDURUM"
        Me.LISTDURUM.Size = New System.Drawing.Size(215, 461)
        Me.LISTDURUM.TabIndex = 5
        '
        'MobilEtiketMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 507)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "MobilEtiketMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mobil Etiket Basımı"
        Me.MENU.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.YAZICILOKASYONGRID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YAZICILOKASYONGRD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RP_YAZICILAR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RP_DIZAYNLAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.cmbLokasyon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MENU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GOSTERToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CIKISToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MobilEtiket As System.Windows.Forms.NotifyIcon
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkLokasyonBazli As System.Windows.Forms.CheckBox
    Friend WithEvents LISTDURUM As System.Windows.Forms.ListBox
    Private WithEvents BASLAT As DevExpress.XtraEditors.SimpleButton
    Private WithEvents KAYDET As DevExpress.XtraEditors.SimpleButton
    Private WithEvents DURDUR As DevExpress.XtraEditors.SimpleButton
    Private WithEvents KUCULT As DevExpress.XtraEditors.SimpleButton
    Private WithEvents YAZICILOKASYONGRID As DevExpress.XtraGrid.GridControl
    Private WithEvents YAZICILOKASYONGRD As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents ID As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents LOKASYON As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents YAZICI As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents RP_YAZICILAR As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Private WithEvents RAPOR_BELGE As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents RP_DIZAYNLAR As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Private WithEvents cmbLokasyon As DevExpress.XtraEditors.SearchLookUpEdit
    Private WithEvents SearchLookUpEdit1View As DevExpress.XtraGrid.Views.Grid.GridView

End Class
