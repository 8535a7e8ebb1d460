<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.scExplorer = New System.Windows.Forms.SplitContainer
        Me.LBDateien = New System.Windows.Forms.ListBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbZurAuswahl = New System.Windows.Forms.ToolStripButton
        Me.tsbAllInBasket = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSelectAllEntries = New System.Windows.Forms.ToolStripButton
        Me.tsbUnselectAllEntries = New System.Windows.Forms.ToolStripButton
        Me.UcExplorer = New PrivaVio.Audio.MP3.ucExplorer
        Me.scAuswahlUndTag = New System.Windows.Forms.SplitContainer
        Me.lvAuswahl = New System.Windows.Forms.ListView
        Me.Datei = New System.Windows.Forms.ColumnHeader
        Me.Songtitel = New System.Windows.Forms.ColumnHeader
        Me.Interpret = New System.Windows.Forms.ColumnHeader
        Me.Album = New System.Windows.Forms.ColumnHeader
        Me.Jahr = New System.Windows.Forms.ColumnHeader
        Me.Genre = New System.Windows.Forms.ColumnHeader
        Me.imlLargeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.imlSmallIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.tsbAuswahlLöschen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbDeleteTagInSelected = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbBasketSelAll = New System.Windows.Forms.ToolStripButton
        Me.tsbBasketUnSelAll = New System.Windows.Forms.ToolStripButton
        Me.scTagDetails = New System.Windows.Forms.SplitContainer
        Me.AxShockwaveFlash1 = New AxShockwaveFlashObjects.AxShockwaveFlash
        Me.dgvTagFrames = New System.Windows.Forms.DataGridView
        Me.AktionBild = New System.Windows.Forms.DataGridViewImageColumn
        Me.Inhalt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Beschreibung = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Wert = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AktionWert = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PK = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblAktFile = New System.Windows.Forms.Label
        Me.chkLockTag = New System.Windows.Forms.CheckBox
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.tsbTagFesthalten = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbAddFrame = New System.Windows.Forms.ToolStripButton
        Me.tsbDeleteFrame = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbAllFramesHold = New System.Windows.Forms.ToolStripButton
        Me.tsbAllFramesWrite = New System.Windows.Forms.ToolStripButton
        Me.tsbAllFramesDelete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRejectTagChanges = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbWriteTagToActiveFile = New System.Windows.Forms.ToolStripButton
        Me.tsbWriteTagToAllSelectedFiles = New System.Windows.Forms.ToolStripButton
        Me.MainMenü = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.tsProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.tsslButStop = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslDatumZeit = New System.Windows.Forms.ToolStripStatusLabel
        Me.DatumZeitTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.scExplorer.Panel1.SuspendLayout()
        Me.scExplorer.Panel2.SuspendLayout()
        Me.scExplorer.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.scAuswahlUndTag.Panel1.SuspendLayout()
        Me.scAuswahlUndTag.Panel2.SuspendLayout()
        Me.scAuswahlUndTag.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.scTagDetails.Panel1.SuspendLayout()
        Me.scTagDetails.Panel2.SuspendLayout()
        Me.scTagDetails.SuspendLayout()
        CType(Me.AxShockwaveFlash1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvTagFrames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.MainMenü.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(166, Byte), Integer))
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.scExplorer)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.scAuswahlUndTag)
        '
        'scExplorer
        '
        Me.scExplorer.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.scExplorer, "scExplorer")
        Me.scExplorer.Name = "scExplorer"
        '
        'scExplorer.Panel1
        '
        Me.scExplorer.Panel1.Controls.Add(Me.LBDateien)
        Me.scExplorer.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'scExplorer.Panel2
        '
        Me.scExplorer.Panel2.Controls.Add(Me.UcExplorer)
        '
        'LBDateien
        '
        Me.LBDateien.AllowDrop = True
        resources.ApplyResources(Me.LBDateien, "LBDateien")
        Me.LBDateien.FormattingEnabled = True
        Me.LBDateien.Name = "LBDateien"
        Me.LBDateien.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbZurAuswahl, Me.tsbAllInBasket, Me.ToolStripSeparator6, Me.tsbSelectAllEntries, Me.tsbUnselectAllEntries})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'tsbZurAuswahl
        '
        Me.tsbZurAuswahl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZurAuswahl.Image = My.Resources.Resources.FormRunHS
        resources.ApplyResources(Me.tsbZurAuswahl, "tsbZurAuswahl")
        Me.tsbZurAuswahl.Name = "tsbZurAuswahl"
        '
        'tsbAllInBasket
        '
        Me.tsbAllInBasket.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAllInBasket.Image = My.Resources.Resources.DoubleRightArrowHS
        resources.ApplyResources(Me.tsbAllInBasket, "tsbAllInBasket")
        Me.tsbAllInBasket.Name = "tsbAllInBasket"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'tsbSelectAllEntries
        '
        Me.tsbSelectAllEntries.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSelectAllEntries.Image = My.Resources.Resources.AlleChecken
        resources.ApplyResources(Me.tsbSelectAllEntries, "tsbSelectAllEntries")
        Me.tsbSelectAllEntries.Name = "tsbSelectAllEntries"
        '
        'tsbUnselectAllEntries
        '
        Me.tsbUnselectAllEntries.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUnselectAllEntries.Image = My.Resources.Resources.AlleUn_Checken
        resources.ApplyResources(Me.tsbUnselectAllEntries, "tsbUnselectAllEntries")
        Me.tsbUnselectAllEntries.Name = "tsbUnselectAllEntries"
        '
        'UcExplorer
        '
        Me.UcExplorer.DateiFilter = Nothing
        resources.ApplyResources(Me.UcExplorer, "UcExplorer")
        Me.UcExplorer.Name = "UcExplorer"
        '
        'scAuswahlUndTag
        '
        Me.scAuswahlUndTag.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.scAuswahlUndTag, "scAuswahlUndTag")
        Me.scAuswahlUndTag.Name = "scAuswahlUndTag"
        '
        'scAuswahlUndTag.Panel1
        '
        Me.scAuswahlUndTag.Panel1.Controls.Add(Me.lvAuswahl)
        Me.scAuswahlUndTag.Panel1.Controls.Add(Me.ToolStrip2)
        '
        'scAuswahlUndTag.Panel2
        '
        Me.scAuswahlUndTag.Panel2.Controls.Add(Me.scTagDetails)
        '
        'lvAuswahl
        '
        Me.lvAuswahl.AllowDrop = True
        Me.lvAuswahl.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Datei, Me.Songtitel, Me.Interpret, Me.Album, Me.Jahr, Me.Genre})
        resources.ApplyResources(Me.lvAuswahl, "lvAuswahl")
        Me.lvAuswahl.HideSelection = False
        Me.lvAuswahl.LargeImageList = Me.imlLargeIcons
        Me.lvAuswahl.Name = "lvAuswahl"
        Me.lvAuswahl.SmallImageList = Me.imlSmallIcons
        Me.lvAuswahl.UseCompatibleStateImageBehavior = False
        Me.lvAuswahl.View = System.Windows.Forms.View.Details
        '
        'Datei
        '
        resources.ApplyResources(Me.Datei, "Datei")
        '
        'Songtitel
        '
        resources.ApplyResources(Me.Songtitel, "Songtitel")
        '
        'Interpret
        '
        resources.ApplyResources(Me.Interpret, "Interpret")
        '
        'Album
        '
        resources.ApplyResources(Me.Album, "Album")
        '
        'Jahr
        '
        resources.ApplyResources(Me.Jahr, "Jahr")
        '
        'Genre
        '
        resources.ApplyResources(Me.Genre, "Genre")
        '
        'imlLargeIcons
        '
        Me.imlLargeIcons.ImageStream = CType(resources.GetObject("imlLargeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlLargeIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlLargeIcons.Images.SetKeyName(0, "MP3Button48x48.png")
        '
        'imlSmallIcons
        '
        Me.imlSmallIcons.ImageStream = CType(resources.GetObject("imlSmallIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlSmallIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlSmallIcons.Images.SetKeyName(0, "MP3Button16x16.png")
        Me.imlSmallIcons.Images.SetKeyName(1, "")
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAuswahlLöschen, Me.ToolStripSeparator5, Me.tsbDeleteTagInSelected, Me.ToolStripSeparator7, Me.tsbBasketSelAll, Me.tsbBasketUnSelAll})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'tsbAuswahlLöschen
        '
        Me.tsbAuswahlLöschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAuswahlLöschen.Image = My.Resources.Resources.Papierkorb
        resources.ApplyResources(Me.tsbAuswahlLöschen, "tsbAuswahlLöschen")
        Me.tsbAuswahlLöschen.Name = "tsbAuswahlLöschen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'tsbDeleteTagInSelected
        '
        Me.tsbDeleteTagInSelected.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteTagInSelected.Image = My.Resources.Resources.DeleteTag16x16
        resources.ApplyResources(Me.tsbDeleteTagInSelected, "tsbDeleteTagInSelected")
        Me.tsbDeleteTagInSelected.Name = "tsbDeleteTagInSelected"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'tsbBasketSelAll
        '
        Me.tsbBasketSelAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBasketSelAll.Image = My.Resources.Resources.AlleChecken
        resources.ApplyResources(Me.tsbBasketSelAll, "tsbBasketSelAll")
        Me.tsbBasketSelAll.Name = "tsbBasketSelAll"
        '
        'tsbBasketUnSelAll
        '
        Me.tsbBasketUnSelAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBasketUnSelAll.Image = My.Resources.Resources.AlleUn_Checken
        resources.ApplyResources(Me.tsbBasketUnSelAll, "tsbBasketUnSelAll")
        Me.tsbBasketUnSelAll.Name = "tsbBasketUnSelAll"
        '
        'scTagDetails
        '
        resources.ApplyResources(Me.scTagDetails, "scTagDetails")
        Me.scTagDetails.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.scTagDetails.MinimumSize = New System.Drawing.Size(400, 90)
        Me.scTagDetails.Name = "scTagDetails"
        '
        'scTagDetails.Panel1
        '
        Me.scTagDetails.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.scTagDetails.Panel1.Controls.Add(Me.AxShockwaveFlash1)
        '
        'scTagDetails.Panel2
        '
        Me.scTagDetails.Panel2.Controls.Add(Me.dgvTagFrames)
        Me.scTagDetails.Panel2.Controls.Add(Me.Panel1)
        Me.scTagDetails.Panel2.Controls.Add(Me.ToolStrip3)
        '
        'AxShockwaveFlash1
        '
        resources.ApplyResources(Me.AxShockwaveFlash1, "AxShockwaveFlash1")
        Me.AxShockwaveFlash1.Name = "AxShockwaveFlash1"
        Me.AxShockwaveFlash1.OcxState = CType(resources.GetObject("AxShockwaveFlash1.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'dgvTagFrames
        '
        Me.dgvTagFrames.AllowDrop = True
        Me.dgvTagFrames.AllowUserToAddRows = False
        Me.dgvTagFrames.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgvTagFrames.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTagFrames.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.dgvTagFrames.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTagFrames.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AktionBild, Me.Inhalt, Me.Beschreibung, Me.Wert, Me.AktionWert, Me.ID, Me.PK})
        resources.ApplyResources(Me.dgvTagFrames, "dgvTagFrames")
        Me.dgvTagFrames.GridColor = System.Drawing.Color.SlateGray
        Me.dgvTagFrames.Name = "dgvTagFrames"
        Me.dgvTagFrames.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        '
        'AktionBild
        '
        Me.AktionBild.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.AktionBild.Frozen = True
        resources.ApplyResources(Me.AktionBild, "AktionBild")
        Me.AktionBild.Image = My.Resources.Resources.BreakpointHS
        Me.AktionBild.Name = "AktionBild"
        Me.AktionBild.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AktionBild.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Inhalt
        '
        Me.Inhalt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Inhalt.DataPropertyName = "FrameInhalt"
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Teal
        Me.Inhalt.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.Inhalt, "Inhalt")
        Me.Inhalt.Name = "Inhalt"
        Me.Inhalt.ReadOnly = True
        '
        'Beschreibung
        '
        Me.Beschreibung.DataPropertyName = "FrameBeschreibung"
        resources.ApplyResources(Me.Beschreibung, "Beschreibung")
        Me.Beschreibung.Name = "Beschreibung"
        '
        'Wert
        '
        Me.Wert.DataPropertyName = "FrameWert"
        resources.ApplyResources(Me.Wert, "Wert")
        Me.Wert.Name = "Wert"
        '
        'AktionWert
        '
        Me.AktionWert.DataPropertyName = "Aktion"
        resources.ApplyResources(Me.AktionWert, "AktionWert")
        Me.AktionWert.Name = "AktionWert"
        Me.AktionWert.ReadOnly = True
        '
        'ID
        '
        Me.ID.DataPropertyName = "FrameID"
        resources.ApplyResources(Me.ID, "ID")
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        '
        'PK
        '
        Me.PK.DataPropertyName = "PK"
        resources.ApplyResources(Me.PK, "PK")
        Me.PK.Name = "PK"
        Me.PK.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblAktFile)
        Me.Panel1.Controls.Add(Me.chkLockTag)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblAktFile
        '
        Me.lblAktFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(91, Byte), Integer))
        resources.ApplyResources(Me.lblAktFile, "lblAktFile")
        Me.lblAktFile.ForeColor = System.Drawing.Color.Black
        Me.lblAktFile.Name = "lblAktFile"
        '
        'chkLockTag
        '
        resources.ApplyResources(Me.chkLockTag, "chkLockTag")
        Me.chkLockTag.BackColor = System.Drawing.Color.Beige
        Me.chkLockTag.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkLockTag.FlatAppearance.BorderSize = 0
        Me.chkLockTag.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.chkLockTag.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Maroon
        Me.chkLockTag.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkLockTag.Image = My.Resources.Resources.PushpinHS
        Me.chkLockTag.Name = "chkLockTag"
        Me.ToolTip.SetToolTip(Me.chkLockTag, resources.GetString("chkLockTag.ToolTip"))
        Me.chkLockTag.UseVisualStyleBackColor = False
        '
        'ToolStrip3
        '
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbTagFesthalten, Me.ToolStripSeparator4, Me.tsbAddFrame, Me.tsbDeleteFrame, Me.ToolStripSeparator1, Me.tsbAllFramesHold, Me.tsbAllFramesWrite, Me.tsbAllFramesDelete, Me.ToolStripSeparator3, Me.tsbRejectTagChanges, Me.ToolStripSeparator2, Me.tsbWriteTagToActiveFile, Me.tsbWriteTagToAllSelectedFiles})
        Me.ToolStrip3.Name = "ToolStrip3"
        '
        'tsbTagFesthalten
        '
        Me.tsbTagFesthalten.CheckOnClick = True
        Me.tsbTagFesthalten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTagFesthalten.Image = My.Resources.Resources.PushpinHS
        resources.ApplyResources(Me.tsbTagFesthalten, "tsbTagFesthalten")
        Me.tsbTagFesthalten.Name = "tsbTagFesthalten"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'tsbAddFrame
        '
        Me.tsbAddFrame.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddFrame.Image = My.Resources.Resources.PlusGrünBevel
        resources.ApplyResources(Me.tsbAddFrame, "tsbAddFrame")
        Me.tsbAddFrame.Name = "tsbAddFrame"
        '
        'tsbDeleteFrame
        '
        Me.tsbDeleteFrame.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteFrame.Image = My.Resources.Resources.MinusRotBevel
        resources.ApplyResources(Me.tsbDeleteFrame, "tsbDeleteFrame")
        Me.tsbDeleteFrame.Name = "tsbDeleteFrame"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsbAllFramesHold
        '
        Me.tsbAllFramesHold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAllFramesHold.Image = My.Resources.Resources.BreakpointHS
        resources.ApplyResources(Me.tsbAllFramesHold, "tsbAllFramesHold")
        Me.tsbAllFramesHold.Name = "tsbAllFramesHold"
        '
        'tsbAllFramesWrite
        '
        Me.tsbAllFramesWrite.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAllFramesWrite.Image = My.Resources.Resources.HighlightHS
        resources.ApplyResources(Me.tsbAllFramesWrite, "tsbAllFramesWrite")
        Me.tsbAllFramesWrite.Name = "tsbAllFramesWrite"
        '
        'tsbAllFramesDelete
        '
        Me.tsbAllFramesDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAllFramesDelete.Image = My.Resources.Resources.Papierkorb
        resources.ApplyResources(Me.tsbAllFramesDelete, "tsbAllFramesDelete")
        Me.tsbAllFramesDelete.Name = "tsbAllFramesDelete"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tsbRejectTagChanges
        '
        Me.tsbRejectTagChanges.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRejectTagChanges.Image = My.Resources.Resources.Edit_UndoHS
        resources.ApplyResources(Me.tsbRejectTagChanges, "tsbRejectTagChanges")
        Me.tsbRejectTagChanges.Name = "tsbRejectTagChanges"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsbWriteTagToActiveFile
        '
        Me.tsbWriteTagToActiveFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWriteTagToActiveFile.Image = My.Resources.Resources.saveHS
        resources.ApplyResources(Me.tsbWriteTagToActiveFile, "tsbWriteTagToActiveFile")
        Me.tsbWriteTagToActiveFile.Name = "tsbWriteTagToActiveFile"
        '
        'tsbWriteTagToAllSelectedFiles
        '
        Me.tsbWriteTagToAllSelectedFiles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWriteTagToAllSelectedFiles.Image = My.Resources.Resources.SaveAllHS
        resources.ApplyResources(Me.tsbWriteTagToAllSelectedFiles, "tsbWriteTagToAllSelectedFiles")
        Me.tsbWriteTagToAllSelectedFiles.Name = "tsbWriteTagToAllSelectedFiles"
        '
        'MainMenü
        '
        Me.MainMenü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolStripMenuItem1})
        resources.ApplyResources(Me.MainMenü, "MainMenü")
        Me.MainMenü.Name = "MainMenü"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'StatusBar
        '
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsProgressBar, Me.tsslButStop, Me.tsslInfo, Me.tsslDatumZeit})
        resources.ApplyResources(Me.StatusBar, "StatusBar")
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        '
        'tsProgressBar
        '
        Me.tsProgressBar.Name = "tsProgressBar"
        resources.ApplyResources(Me.tsProgressBar, "tsProgressBar")
        Me.tsProgressBar.Step = 1
        '
        'tsslButStop
        '
        Me.tsslButStop.AutoToolTip = True
        Me.tsslButStop.BackColor = System.Drawing.Color.Red
        Me.tsslButStop.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslButStop.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.tsslButStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsslButStop, "tsslButStop")
        Me.tsslButStop.Name = "tsslButStop"
        '
        'tsslInfo
        '
        Me.tsslInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslInfo.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslInfo.Name = "tsslInfo"
        resources.ApplyResources(Me.tsslInfo, "tsslInfo")
        Me.tsslInfo.Spring = True
        '
        'tsslDatumZeit
        '
        resources.ApplyResources(Me.tsslDatumZeit, "tsslDatumZeit")
        Me.tsslDatumZeit.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslDatumZeit.Name = "tsslDatumZeit"
        '
        'DatumZeitTimer
        '
        Me.DatumZeitTimer.Interval = 500
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.DataGridViewImageColumn1, "DataGridViewImageColumn1")
        Me.DataGridViewImageColumn1.Image = My.Resources.Resources.BreakpointHS
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'HelpProvider
        '
        resources.ApplyResources(Me.HelpProvider, "HelpProvider")
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.MainMenü)
        Me.HelpButton = True
        Me.HelpProvider.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MainMenü
        Me.Name = "frmMain"
        Me.HelpProvider.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.scExplorer.Panel1.ResumeLayout(False)
        Me.scExplorer.Panel1.PerformLayout()
        Me.scExplorer.Panel2.ResumeLayout(False)
        Me.scExplorer.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.scAuswahlUndTag.Panel1.ResumeLayout(False)
        Me.scAuswahlUndTag.Panel1.PerformLayout()
        Me.scAuswahlUndTag.Panel2.ResumeLayout(False)
        Me.scAuswahlUndTag.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.scTagDetails.Panel1.ResumeLayout(False)
        Me.scTagDetails.Panel2.ResumeLayout(False)
        Me.scTagDetails.Panel2.PerformLayout()
        Me.scTagDetails.ResumeLayout(False)
        CType(Me.AxShockwaveFlash1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvTagFrames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.MainMenü.ResumeLayout(False)
        Me.MainMenü.PerformLayout()
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenü As System.Windows.Forms.MenuStrip
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents scAuswahlUndTag As System.Windows.Forms.SplitContainer
    Friend WithEvents scExplorer As System.Windows.Forms.SplitContainer
    Friend WithEvents scTagDetails As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAuswahlLöschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvAuswahl As System.Windows.Forms.ListView
    Friend WithEvents imlLargeIcons As System.Windows.Forms.ImageList
    Friend WithEvents Datei As System.Windows.Forms.ColumnHeader
    Friend WithEvents imlSmallIcons As System.Windows.Forms.ImageList
    Friend WithEvents Songtitel As System.Windows.Forms.ColumnHeader
    Friend WithEvents Interpret As System.Windows.Forms.ColumnHeader
    Friend WithEvents Album As System.Windows.Forms.ColumnHeader
    Friend WithEvents Jahr As System.Windows.Forms.ColumnHeader
    Friend WithEvents dgvTagFrames As System.Windows.Forms.DataGridView
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Genre As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbTagFesthalten As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AxShockwaveFlash1 As AxShockwaveFlashObjects.AxShockwaveFlash
    Friend WithEvents tsbWriteTagToActiveFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents tsbWriteTagToAllSelectedFiles As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbRejectTagChanges As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAllFramesHold As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAllFramesWrite As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAllFramesDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsslInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslDatumZeit As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DatumZeitTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAddFrame As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteFrame As System.Windows.Forms.ToolStripButton
    Friend WithEvents LBDateien As System.Windows.Forms.ListBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbZurAuswahl As System.Windows.Forms.ToolStripButton
    Friend WithEvents UcExplorer As PrivaVio.Audio.MP3.ucExplorer
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDeleteTagInSelected As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents tsbAllInBasket As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSelectAllEntries As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUnselectAllEntries As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbBasketSelAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBasketUnSelAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsslButStop As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblAktFile As System.Windows.Forms.Label
    Friend WithEvents chkLockTag As System.Windows.Forms.CheckBox
    Friend WithEvents AktionBild As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Inhalt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Beschreibung As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Wert As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AktionWert As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PK As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
