namespace Torravo.DevReport.Manager
{
    internal partial class MainWindow
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainWindow));
            this.txtSearch = new System.Windows.Forms.TextBox();
            this.lblResetSearch = new System.Windows.Forms.Label();
            this.txtLabelSearch = new System.Windows.Forms.TextBox();
            this.mnsMainMenu = new System.Windows.Forms.MenuStrip();
            this.mnuReport = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuNew = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuCopy = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuRemove = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuRun = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuRelSep1 = new System.Windows.Forms.ToolStripSeparator();
            this.mnuImport = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuExport = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuCategory = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuNewCategory = new System.Windows.Forms.ToolStripMenuItem();
            this.imlTree = new System.Windows.Forms.ImageList(this.components);
            this.trvReportList = new System.Windows.Forms.TreeView();
            this.txtBgSearch = new System.Windows.Forms.TextBox();
            this.txtSelectedReportName = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.txtSelectedReportId = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.pnlSelectedReport = new System.Windows.Forms.Panel();
            this.label6 = new System.Windows.Forms.Label();
            this.txtSelectedReportVersion = new System.Windows.Forms.TextBox();
            this.txtSelectedReportModificationDate = new System.Windows.Forms.TextBox();
            this.txtSelectedReportCreationDate = new System.Windows.Forms.TextBox();
            this.label8 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.txtSelectedReportDescription = new System.Windows.Forms.TextBox();
            this.hplPrincipal = new System.Windows.Forms.HelpProvider();
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.tsbNew = new System.Windows.Forms.ToolStripButton();
            this.tsbEdit = new System.Windows.Forms.ToolStripButton();
            this.tsbCopy = new System.Windows.Forms.ToolStripButton();
            this.tsbRemove = new System.Windows.Forms.ToolStripButton();
            this.tsbRun = new System.Windows.Forms.ToolStripButton();
            this.tsbCategorySep1 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbNewCategory = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbImport = new System.Windows.Forms.ToolStripButton();
            this.tsbExport = new System.Windows.Forms.ToolStripButton();
            this.mnsMainMenu.SuspendLayout();
            this.pnlSelectedReport.SuspendLayout();
            this.toolStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // txtSearch
            // 
            this.txtSearch.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtSearch.Location = new System.Drawing.Point(643, 7);
            this.txtSearch.MaxLength = 100;
            this.txtSearch.Name = "txtSearch";
            this.txtSearch.Size = new System.Drawing.Size(159, 13);
            this.txtSearch.TabIndex = 10;
            this.txtSearch.TextChanged += new System.EventHandler(this.txtSearch_TextChanged);
            this.txtSearch.Enter += new System.EventHandler(this.txtSearch_Enter);
            this.txtSearch.Leave += new System.EventHandler(this.txtSearch_Leave);
            // 
            // lblResetSearch
            // 
            this.lblResetSearch.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblResetSearch.BackColor = System.Drawing.SystemColors.Window;
            this.lblResetSearch.Location = new System.Drawing.Point(804, 6);
            this.lblResetSearch.Name = "lblResetSearch";
            this.lblResetSearch.Size = new System.Drawing.Size(10, 12);
            this.lblResetSearch.TabIndex = 11;
            this.lblResetSearch.Text = "x";
            this.lblResetSearch.Visible = false;
            this.lblResetSearch.Click += new System.EventHandler(this.lblResetSearch_Click);
            // 
            // txtLabelSearch
            // 
            this.txtLabelSearch.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtLabelSearch.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtLabelSearch.ForeColor = System.Drawing.SystemColors.InactiveCaptionText;
            this.txtLabelSearch.Location = new System.Drawing.Point(648, 6);
            this.txtLabelSearch.Name = "txtLabelSearch";
            this.txtLabelSearch.Size = new System.Drawing.Size(70, 13);
            this.txtLabelSearch.TabIndex = 13;
            this.txtLabelSearch.Text = "Pesquisar...";
            this.txtLabelSearch.Click += new System.EventHandler(this.lblSearch_Click);
            this.txtLabelSearch.Enter += new System.EventHandler(this.lblSearch_Click);
            // 
            // mnsMainMenu
            // 
            this.mnsMainMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuReport,
            this.mnuCategory});
            this.mnsMainMenu.Location = new System.Drawing.Point(0, 0);
            this.mnsMainMenu.Name = "mnsMainMenu";
            this.mnsMainMenu.Size = new System.Drawing.Size(822, 24);
            this.mnsMainMenu.TabIndex = 14;
            // 
            // mnuReport
            // 
            this.mnuReport.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuNew,
            this.mnuEdit,
            this.mnuCopy,
            this.mnuRemove,
            this.mnuRun,
            this.mnuRelSep1,
            this.mnuImport,
            this.mnuExport});
            this.mnuReport.Name = "mnuReport";
            this.mnuReport.Size = new System.Drawing.Size(62, 20);
            this.mnuReport.Text = "&Relatório";
            // 
            // mnuNew
            // 
            this.mnuNew.Image = global::Torravo.DevReport.Manager.Properties.Resources.CreateNewReportMenu;
            this.mnuNew.Name = "mnuNew";
            this.mnuNew.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.N)));
            this.mnuNew.ShowShortcutKeys = false;
            this.mnuNew.Size = new System.Drawing.Size(116, 22);
            this.mnuNew.Text = "&Novo";
            this.mnuNew.Visible = false;
            this.mnuNew.Click += new System.EventHandler(this.mnuNew_Click);
            // 
            // mnuEdit
            // 
            this.mnuEdit.Enabled = false;
            this.mnuEdit.Image = global::Torravo.DevReport.Manager.Properties.Resources.ReportCustomGallery;
            this.mnuEdit.Name = "mnuEdit";
            this.mnuEdit.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.E)));
            this.mnuEdit.ShowShortcutKeys = false;
            this.mnuEdit.Size = new System.Drawing.Size(116, 22);
            this.mnuEdit.Text = "&Editar";
            this.mnuEdit.Visible = false;
            this.mnuEdit.Click += new System.EventHandler(this.mnuEdit_Click);
            // 
            // mnuCopy
            // 
            this.mnuCopy.Enabled = false;
            this.mnuCopy.Image = global::Torravo.DevReport.Manager.Properties.Resources.CopyReport;
            this.mnuCopy.Name = "mnuCopy";
            this.mnuCopy.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.D)));
            this.mnuCopy.ShowShortcutKeys = false;
            this.mnuCopy.Size = new System.Drawing.Size(116, 22);
            this.mnuCopy.Text = "&Duplicar";
            this.mnuCopy.Visible = false;
            this.mnuCopy.Click += new System.EventHandler(this.mnuCopy_Click);
            // 
            // mnuRemove
            // 
            this.mnuRemove.Enabled = false;
            this.mnuRemove.Image = global::Torravo.DevReport.Manager.Properties.Resources.TableOfContentsRemove;
            this.mnuRemove.Name = "mnuRemove";
            this.mnuRemove.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.R)));
            this.mnuRemove.ShowShortcutKeys = false;
            this.mnuRemove.Size = new System.Drawing.Size(116, 22);
            this.mnuRemove.Text = "&Remover";
            this.mnuRemove.Click += new System.EventHandler(this.mnuRemove_Click);
            // 
            // mnuRun
            // 
            this.mnuRun.Enabled = false;
            this.mnuRun.Image = global::Torravo.DevReport.Manager.Properties.Resources.FilePrint;
            this.mnuRun.Name = "mnuRun";
            this.mnuRun.Size = new System.Drawing.Size(116, 22);
            this.mnuRun.Text = "&Gerar";
            this.mnuRun.Click += new System.EventHandler(this.mnuRun_Click);
            // 
            // mnuRelSep1
            // 
            this.mnuRelSep1.Name = "mnuRelSep1";
            this.mnuRelSep1.Size = new System.Drawing.Size(113, 6);
            // 
            // mnuImport
            // 
            this.mnuImport.Image = global::Torravo.DevReport.Manager.Properties.Resources.FileImport;
            this.mnuImport.Name = "mnuImport";
            this.mnuImport.Size = new System.Drawing.Size(116, 22);
            this.mnuImport.Text = "&Importar";
            this.mnuImport.Click += new System.EventHandler(this.mnuImport_Click);
            // 
            // mnuExport
            // 
            this.mnuExport.Enabled = false;
            this.mnuExport.Image = global::Torravo.DevReport.Manager.Properties.Resources.Export;
            this.mnuExport.Name = "mnuExport";
            this.mnuExport.Size = new System.Drawing.Size(116, 22);
            this.mnuExport.Text = "E&xportar";
            this.mnuExport.Click += new System.EventHandler(this.mnuExport_Click);
            // 
            // mnuCategory
            // 
            this.mnuCategory.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuNewCategory});
            this.mnuCategory.Name = "mnuCategory";
            this.mnuCategory.Size = new System.Drawing.Size(66, 20);
            this.mnuCategory.Text = "&Categoria";
            // 
            // mnuNewCategory
            // 
            this.mnuNewCategory.Image = global::Torravo.DevReport.Manager.Properties.Resources.FileOpen;
            this.mnuNewCategory.Name = "mnuNewCategory";
            this.mnuNewCategory.Size = new System.Drawing.Size(149, 22);
            this.mnuNewCategory.Text = "&Nova Categoria";
            this.mnuNewCategory.Click += new System.EventHandler(this.mnuNewCategory_Click);
            // 
            // imlTree
            // 
            this.imlTree.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imlTree.ImageStream")));
            this.imlTree.TransparentColor = System.Drawing.Color.Transparent;
            this.imlTree.Images.SetKeyName(0, "categoryOpen");
            this.imlTree.Images.SetKeyName(1, "report");
            this.imlTree.Images.SetKeyName(2, "categoryClose");
            // 
            // trvReportList
            // 
            this.trvReportList.AllowDrop = true;
            this.trvReportList.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.trvReportList.FullRowSelect = true;
            this.trvReportList.HideSelection = false;
            this.trvReportList.ImageKey = "categoryClose";
            this.trvReportList.ImageList = this.imlTree;
            this.trvReportList.LabelEdit = true;
            this.trvReportList.Location = new System.Drawing.Point(12, 52);
            this.trvReportList.Name = "trvReportList";
            this.trvReportList.SelectedImageIndex = 2;
            this.trvReportList.Size = new System.Drawing.Size(358, 498);
            this.trvReportList.TabIndex = 1;
            this.trvReportList.BeforeLabelEdit += new System.Windows.Forms.NodeLabelEditEventHandler(this.trvReportList_BeforeLabelEdit);
            this.trvReportList.AfterLabelEdit += new System.Windows.Forms.NodeLabelEditEventHandler(this.trvReportList_AfterLabelEdit);
            this.trvReportList.AfterCollapse += new System.Windows.Forms.TreeViewEventHandler(this.trvReportList_AfterCollapse);
            this.trvReportList.AfterExpand += new System.Windows.Forms.TreeViewEventHandler(this.trvReportList_AfterExpand);
            this.trvReportList.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.trvReportList_ItemDrag);
            this.trvReportList.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.trvReportList_AfterSelect);
            this.trvReportList.NodeMouseDoubleClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.trvReportList_NodeMouseDoubleClick);
            this.trvReportList.DragDrop += new System.Windows.Forms.DragEventHandler(this.trvReportList_DragDrop);
            this.trvReportList.DragEnter += new System.Windows.Forms.DragEventHandler(this.trvReportList_DragEnter);
            this.trvReportList.DragOver += new System.Windows.Forms.DragEventHandler(this.trvReportList_DragOver);
            this.trvReportList.KeyDown += new System.Windows.Forms.KeyEventHandler(this.trvReportList_KeyDown);
            // 
            // txtBgSearch
            // 
            this.txtBgSearch.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtBgSearch.Location = new System.Drawing.Point(637, 3);
            this.txtBgSearch.MaxLength = 0;
            this.txtBgSearch.Name = "txtBgSearch";
            this.txtBgSearch.Size = new System.Drawing.Size(181, 20);
            this.txtBgSearch.TabIndex = 27;
            this.txtBgSearch.TabStop = false;
            this.txtBgSearch.Enter += new System.EventHandler(this.lblSearch_Click);
            // 
            // txtSelectedReportName
            // 
            this.txtSelectedReportName.BackColor = System.Drawing.SystemColors.Control;
            this.txtSelectedReportName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtSelectedReportName.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtSelectedReportName.Location = new System.Drawing.Point(6, 26);
            this.txtSelectedReportName.Name = "txtSelectedReportName";
            this.txtSelectedReportName.ReadOnly = true;
            this.txtSelectedReportName.Size = new System.Drawing.Size(427, 22);
            this.txtSelectedReportName.TabIndex = 30;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.BackColor = System.Drawing.Color.Transparent;
            this.label1.Location = new System.Drawing.Point(3, 8);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(38, 13);
            this.label1.TabIndex = 31;
            this.label1.Text = "Nome:";
            // 
            // txtSelectedReportId
            // 
            this.txtSelectedReportId.BackColor = System.Drawing.SystemColors.Control;
            this.txtSelectedReportId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtSelectedReportId.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtSelectedReportId.Location = new System.Drawing.Point(6, 74);
            this.txtSelectedReportId.Name = "txtSelectedReportId";
            this.txtSelectedReportId.ReadOnly = true;
            this.txtSelectedReportId.Size = new System.Drawing.Size(327, 22);
            this.txtSelectedReportId.TabIndex = 30;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.BackColor = System.Drawing.Color.Transparent;
            this.label4.Location = new System.Drawing.Point(3, 56);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(71, 13);
            this.label4.TabIndex = 31;
            this.label4.Text = "Identificação:";
            // 
            // pnlSelectedReport
            // 
            this.pnlSelectedReport.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.pnlSelectedReport.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.pnlSelectedReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlSelectedReport.Controls.Add(this.label6);
            this.pnlSelectedReport.Controls.Add(this.label1);
            this.pnlSelectedReport.Controls.Add(this.txtSelectedReportVersion);
            this.pnlSelectedReport.Controls.Add(this.txtSelectedReportModificationDate);
            this.pnlSelectedReport.Controls.Add(this.txtSelectedReportCreationDate);
            this.pnlSelectedReport.Controls.Add(this.txtSelectedReportId);
            this.pnlSelectedReport.Controls.Add(this.label8);
            this.pnlSelectedReport.Controls.Add(this.label7);
            this.pnlSelectedReport.Controls.Add(this.label5);
            this.pnlSelectedReport.Controls.Add(this.label4);
            this.pnlSelectedReport.Controls.Add(this.txtSelectedReportDescription);
            this.pnlSelectedReport.Controls.Add(this.txtSelectedReportName);
            this.pnlSelectedReport.Location = new System.Drawing.Point(376, 52);
            this.pnlSelectedReport.Name = "pnlSelectedReport";
            this.pnlSelectedReport.Size = new System.Drawing.Size(442, 498);
            this.pnlSelectedReport.TabIndex = 28;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.BackColor = System.Drawing.Color.Transparent;
            this.label6.Location = new System.Drawing.Point(3, 106);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(58, 13);
            this.label6.TabIndex = 31;
            this.label6.Text = "Descrição:";
            // 
            // txtSelectedReportVersion
            // 
            this.txtSelectedReportVersion.BackColor = System.Drawing.SystemColors.Control;
            this.txtSelectedReportVersion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtSelectedReportVersion.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtSelectedReportVersion.Location = new System.Drawing.Point(345, 74);
            this.txtSelectedReportVersion.Name = "txtSelectedReportVersion";
            this.txtSelectedReportVersion.ReadOnly = true;
            this.txtSelectedReportVersion.Size = new System.Drawing.Size(88, 22);
            this.txtSelectedReportVersion.TabIndex = 30;
            // 
            // txtSelectedReportModificationDate
            // 
            this.txtSelectedReportModificationDate.BackColor = System.Drawing.SystemColors.Control;
            this.txtSelectedReportModificationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtSelectedReportModificationDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtSelectedReportModificationDate.Location = new System.Drawing.Point(225, 468);
            this.txtSelectedReportModificationDate.Name = "txtSelectedReportModificationDate";
            this.txtSelectedReportModificationDate.ReadOnly = true;
            this.txtSelectedReportModificationDate.Size = new System.Drawing.Size(208, 22);
            this.txtSelectedReportModificationDate.TabIndex = 30;
            // 
            // txtSelectedReportCreationDate
            // 
            this.txtSelectedReportCreationDate.BackColor = System.Drawing.SystemColors.Control;
            this.txtSelectedReportCreationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtSelectedReportCreationDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtSelectedReportCreationDate.Location = new System.Drawing.Point(6, 468);
            this.txtSelectedReportCreationDate.Name = "txtSelectedReportCreationDate";
            this.txtSelectedReportCreationDate.ReadOnly = true;
            this.txtSelectedReportCreationDate.Size = new System.Drawing.Size(208, 22);
            this.txtSelectedReportCreationDate.TabIndex = 30;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.BackColor = System.Drawing.Color.Transparent;
            this.label8.Location = new System.Drawing.Point(222, 450);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(109, 13);
            this.label8.TabIndex = 31;
            this.label8.Text = "Data da Modificação:";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.BackColor = System.Drawing.Color.Transparent;
            this.label7.Location = new System.Drawing.Point(3, 450);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(87, 13);
            this.label7.TabIndex = 31;
            this.label7.Text = "Data da Criação:";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.BackColor = System.Drawing.Color.Transparent;
            this.label5.Location = new System.Drawing.Point(342, 56);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(43, 13);
            this.label5.TabIndex = 31;
            this.label5.Text = "Versão:";
            // 
            // txtSelectedReportDescription
            // 
            this.txtSelectedReportDescription.BackColor = System.Drawing.SystemColors.Control;
            this.txtSelectedReportDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtSelectedReportDescription.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtSelectedReportDescription.Location = new System.Drawing.Point(6, 124);
            this.txtSelectedReportDescription.Multiline = true;
            this.txtSelectedReportDescription.Name = "txtSelectedReportDescription";
            this.txtSelectedReportDescription.ReadOnly = true;
            this.txtSelectedReportDescription.Size = new System.Drawing.Size(427, 315);
            this.txtSelectedReportDescription.TabIndex = 30;
            // 
            // hplPrincipal
            // 
            this.hplPrincipal.HelpNamespace = "";
            this.hplPrincipal.Tag = "";
            // 
            // toolStrip1
            // 
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsbNew,
            this.tsbEdit,
            this.tsbCopy,
            this.tsbRemove,
            this.tsbRun,
            this.tsbCategorySep1,
            this.tsbNewCategory,
            this.toolStripSeparator1,
            this.tsbImport,
            this.tsbExport});
            this.toolStrip1.Location = new System.Drawing.Point(0, 24);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.Size = new System.Drawing.Size(822, 25);
            this.toolStrip1.TabIndex = 29;
            this.toolStrip1.Text = "toolStrip1";
            // 
            // tsbNew
            // 
            this.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbNew.Image = global::Torravo.DevReport.Manager.Properties.Resources.CreateNewReportMenu;
            this.tsbNew.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbNew.Name = "tsbNew";
            this.tsbNew.Size = new System.Drawing.Size(23, 22);
            this.tsbNew.Text = "Novo";
            this.tsbNew.Click += new System.EventHandler(this.mnuNew_Click);
            // 
            // tsbEdit
            // 
            this.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbEdit.Image = global::Torravo.DevReport.Manager.Properties.Resources.ReportCustomGallery;
            this.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbEdit.Name = "tsbEdit";
            this.tsbEdit.Size = new System.Drawing.Size(23, 22);
            this.tsbEdit.Text = "Editar";
            this.tsbEdit.Click += new System.EventHandler(this.mnuEdit_Click);
            // 
            // tsbCopy
            // 
            this.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbCopy.Image = global::Torravo.DevReport.Manager.Properties.Resources.CopyReport;
            this.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbCopy.Name = "tsbCopy";
            this.tsbCopy.Size = new System.Drawing.Size(23, 22);
            this.tsbCopy.Text = "Duplicar";
            this.tsbCopy.Click += new System.EventHandler(this.mnuCopy_Click);
            // 
            // tsbRemove
            // 
            this.tsbRemove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbRemove.Image = global::Torravo.DevReport.Manager.Properties.Resources.TableOfContentsRemove;
            this.tsbRemove.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbRemove.Name = "tsbRemove";
            this.tsbRemove.Size = new System.Drawing.Size(23, 22);
            this.tsbRemove.Text = "Remover";
            this.tsbRemove.Click += new System.EventHandler(this.mnuRemove_Click);
            // 
            // tsbRun
            // 
            this.tsbRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbRun.Image = global::Torravo.DevReport.Manager.Properties.Resources.FilePrint;
            this.tsbRun.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbRun.Name = "tsbRun";
            this.tsbRun.Size = new System.Drawing.Size(23, 22);
            this.tsbRun.Text = "Gerar";
            this.tsbRun.Click += new System.EventHandler(this.mnuRun_Click);
            // 
            // tsbCategorySep1
            // 
            this.tsbCategorySep1.Name = "tsbCategorySep1";
            this.tsbCategorySep1.Size = new System.Drawing.Size(6, 25);
            // 
            // tsbNewCategory
            // 
            this.tsbNewCategory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbNewCategory.Image = global::Torravo.DevReport.Manager.Properties.Resources.FileOpen;
            this.tsbNewCategory.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbNewCategory.Name = "tsbNewCategory";
            this.tsbNewCategory.Size = new System.Drawing.Size(23, 22);
            this.tsbNewCategory.Text = "Nova Categoria";
            this.tsbNewCategory.Click += new System.EventHandler(this.mnuNewCategory_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // tsbImport
            // 
            this.tsbImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbImport.Image = global::Torravo.DevReport.Manager.Properties.Resources.FileImport;
            this.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbImport.Name = "tsbImport";
            this.tsbImport.Size = new System.Drawing.Size(23, 22);
            this.tsbImport.Text = "Importar";
            this.tsbImport.Click += new System.EventHandler(this.mnuImport_Click);
            // 
            // tsbExport
            // 
            this.tsbExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbExport.Image = global::Torravo.DevReport.Manager.Properties.Resources.Export;
            this.tsbExport.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbExport.Name = "tsbExport";
            this.tsbExport.Size = new System.Drawing.Size(23, 22);
            this.tsbExport.Text = "Exportar";
            this.tsbExport.Click += new System.EventHandler(this.mnuExport_Click);
            // 
            // MainWindow
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(822, 573);
            this.Controls.Add(this.toolStrip1);
            this.Controls.Add(this.pnlSelectedReport);
            this.Controls.Add(this.txtLabelSearch);
            this.Controls.Add(this.lblResetSearch);
            this.Controls.Add(this.txtSearch);
            this.Controls.Add(this.trvReportList);
            this.Controls.Add(this.txtBgSearch);
            this.Controls.Add(this.mnsMainMenu);
            this.HelpButton = true;
            this.hplPrincipal.SetHelpKeyword(this, "Gerador_Relatorios_Customizados.htm");
            this.hplPrincipal.SetHelpNavigator(this, System.Windows.Forms.HelpNavigator.Topic);
            this.MainMenuStrip = this.mnsMainMenu;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(697, 600);
            this.Name = "MainWindow";
            this.hplPrincipal.SetShowHelp(this, true);
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Relatórios Customizados";
            this.Load += new System.EventHandler(this.Window_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.KeyDownEscape);
            this.mnsMainMenu.ResumeLayout(false);
            this.mnsMainMenu.PerformLayout();
            this.pnlSelectedReport.ResumeLayout(false);
            this.pnlSelectedReport.PerformLayout();
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.TextBox txtSearch;
        private System.Windows.Forms.Label lblResetSearch;
        private System.Windows.Forms.TextBox txtLabelSearch;
        private System.Windows.Forms.MenuStrip mnsMainMenu;
        private System.Windows.Forms.ToolStripMenuItem mnuReport;
        private System.Windows.Forms.ToolStripMenuItem mnuNew;
        private System.Windows.Forms.ToolStripMenuItem mnuEdit;
        private System.Windows.Forms.ToolStripMenuItem mnuCopy;
        private System.Windows.Forms.ToolStripMenuItem mnuRemove;
        private System.Windows.Forms.ImageList imlTree;
        private System.Windows.Forms.TreeView trvReportList;
        private System.Windows.Forms.TextBox txtBgSearch;
        private System.Windows.Forms.ToolStripMenuItem mnuCategory;
        private System.Windows.Forms.ToolStripMenuItem mnuNewCategory;
        private System.Windows.Forms.ToolStripMenuItem mnuRun;
        private System.Windows.Forms.ToolStripSeparator mnuRelSep1;
        private System.Windows.Forms.ToolStripMenuItem mnuImport;
        private System.Windows.Forms.ToolStripMenuItem mnuExport;
        private System.Windows.Forms.TextBox txtSelectedReportName;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox txtSelectedReportId;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Panel pnlSelectedReport;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.TextBox txtSelectedReportVersion;
        private System.Windows.Forms.TextBox txtSelectedReportModificationDate;
        private System.Windows.Forms.TextBox txtSelectedReportCreationDate;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.TextBox txtSelectedReportDescription;
        private System.Windows.Forms.HelpProvider hplPrincipal;
        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripButton tsbNew;
        private System.Windows.Forms.ToolStripButton tsbEdit;
        private System.Windows.Forms.ToolStripButton tsbCopy;
        private System.Windows.Forms.ToolStripButton tsbRemove;
        private System.Windows.Forms.ToolStripButton tsbRun;
        private System.Windows.Forms.ToolStripSeparator tsbCategorySep1;
        private System.Windows.Forms.ToolStripButton tsbNewCategory;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripButton tsbImport;
        private System.Windows.Forms.ToolStripButton tsbExport;
    }
}
