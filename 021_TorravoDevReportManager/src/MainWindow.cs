/*
 * Shows custom reports as a three-level tree (root, categories, reports) rebuilt from the
 * database, and drives every report action from menu items, toolbar buttons, keys, double-click
 * and drag-and-drop. UpdateReportList is the central refresh: it reloads rows filtered by the
 * shared _searchTerm, rebuilds the tree, restores the previous selection by node Name and, through
 * SelectNode and UpdateSelectedItemWindow, resets which actions are enabled and fills the detail
 * panel. Each action opens a dialog or calls the database, then calls UpdateReportList, often
 * followed by SelectNode so the user stays on the same item. Importing walks files and folders
 * through DoImport, and exporting writes one file per report through DoExport.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Torravo.DevReport.Manager
{
    internal partial class MainWindow : Form
    {
        /// <summary>
        /// Tree depths as reported by TreeNode.Level: the single root node is 0, categories are 1
        /// and reports are 2. A node's Name carries the database id that is passed to the category
        /// and report calls.
        /// </summary>
        private const int RootLevel = 0;
        private const int CategoryLevel = 1;
        private const int ReportLevel = 2;

        public MainWindow()
        {
            // _searchTerm must be non-null before UpdateReportList runs at the end of the
            // constructor and before any search handler reads its Length.
            _searchTerm = string.Empty;
            InitializeComponent();

            // Controls holds only the form's direct children, so controls inside pnlSelectedReport
            // do not get this handler; the form's own KeyDown is wired in InitializeComponent.
            foreach (Control c in Controls)
            {
                c.KeyDown += KeyDownEscape;
            }

            Util.SetIcon(this);

            // Example: a client user who is not an admin gets false for both flags and sees none
            // of these items, so Run is the only action left. A client admin sees category, remove
            // and import, but not new, edit, copy or export.
            var isNotClient = !Util.IsClient;
            var isNotClientOrIsAdmin = isNotClient || Util.IsUserAdmin;

            // Menu
            mnuNewCategory.Visible = isNotClientOrIsAdmin;
            tsbNewCategory.Visible = isNotClientOrIsAdmin;

            mnuNew.Visible = isNotClient;
            tsbNew.Visible = isNotClient;

            mnuEdit.Visible = isNotClient;
            tsbEdit.Visible = isNotClient;

            mnuCopy.Visible = isNotClient;
            tsbCopy.Visible = isNotClient;

            mnuRemove.Visible = isNotClientOrIsAdmin;
            tsbRemove.Visible = isNotClientOrIsAdmin;

            mnuExport.Visible = isNotClient;
            tsbExport.Visible = isNotClient;

            mnuImport.Visible = isNotClientOrIsAdmin;
            tsbImport.Visible = isNotClientOrIsAdmin;

            mnuCategory.Visible = isNotClientOrIsAdmin;
            mnuRelSep1.Visible = isNotClientOrIsAdmin;
            tsbCategorySep1.Visible = isNotClientOrIsAdmin;

            UpdateReportList();
        }

        private void Window_Load(object sender, EventArgs e)
        {
            // Prefixes the designer title, so the window reads as the system name, a dash, then
            // the original title.
            Text = Util.SystemName + " - " + Text;
            // The help file path is built from the Windows system directory; the HelpProvider uses
            // it for the form's F1 and help button.
            hplPrincipal.HelpNamespace = Environment.SystemDirectory + "\\dorsaBex.chm";
        }

        public void UpdateReportList()
        {
            try
            {
                // Each entry maps column names to strings, one row per report, with at least the
                // category id and name and the report id and name.
                var reportsDict = SqlUtil.DatabaseConnection.GetReportDictList(false, _searchTerm);
                var hasCategories = reportsDict.Count > 0;

                // Edit, Copy, Run and Remove are set again by SelectNode at the end, because it
                // calls UpdateSelectedItemWindow. Export is not touched there, so it keeps this
                // value.
                mnuRun.Enabled = hasCategories;
                mnuExport.Enabled = hasCategories;
                mnuEdit.Enabled = hasCategories;
                mnuCopy.Enabled = hasCategories;
                mnuRemove.Enabled = hasCategories;

                tsbRun.Enabled = hasCategories;
                tsbExport.Enabled = hasCategories;
                tsbEdit.Enabled = hasCategories;
                tsbCopy.Enabled = hasCategories;
                tsbRemove.Enabled = hasCategories;

                // Groups rows by category id so each category becomes one node. A row whose report
                // id is null or empty still creates its category, so a category with no reports
                // still appears.
                var categoryNodesDict = new Dictionary<string, CategoryNode>();
                foreach (var reportDict in reportsDict)
                {
                    if (!categoryNodesDict.ContainsKey(reportDict["idCategoria"]))
                    {
                        categoryNodesDict.Add(reportDict["idCategoria"],
                            new CategoryNode(reportDict["idCategoria"], reportDict["nmCategoria"]));
                    }

                    if (!string.IsNullOrEmpty(reportDict["idRelatorio"]))
                    {
                        categoryNodesDict[reportDict["idCategoria"]].Add(reportDict["idRelatorio"], reportDict["nmRelatorio"]);
                    }
                }

                // The name is captured before Nodes.Clear drops the old nodes. If the same id
                // exists in the rebuilt tree, it is selected again.
                var selectedNodeName = string.Empty;
                if (trvReportList.SelectedNode != null)
                {
                    selectedNodeName = trvReportList.SelectedNode.Name;
                }

                trvReportList.Nodes.Clear();
                // The root is named "-1"; SelectNode never matches it, and NewReport turns it into
                // parent category -1.
                trvReportList.Nodes.Add(new TreeNode("Relatórios", categoryNodesDict.Keys.Select(d => categoryNodesDict[d].GetTreeNode()).ToArray()) { Name = "-1" });
                trvReportList.ExpandAll();
                // With an empty name, or an id that is now filtered out or deleted, selection
                // falls back to the root state and the report actions are disabled.
                SelectNode(selectedNodeName);

            }
            catch (Exception exception)
            {
                MessageBoxUtil.Error($"Ocorreu um erro ao atualizar a árvore de relatórios.", exception);
            }
        }

        /// <summary>
        /// Sets which actions apply to the given tree level and fills the detail panel for a
        /// report. Edit, Copy and Run need a report, Remove needs a category or a report, and the
        /// toolbar mirrors the menu.
        /// </summary>
        private void UpdateSelectedItemWindow(int level)
        {
            try
            {
                pnlSelectedReport.Visible = level == ReportLevel;

                mnuEdit.Enabled = level == ReportLevel;
                mnuCopy.Enabled = level == ReportLevel;
                mnuRun.Enabled = level == ReportLevel;
                mnuRemove.Enabled = level != RootLevel;

                tsbEdit.Enabled = mnuEdit.Enabled;
                tsbCopy.Enabled = mnuCopy.Enabled;
                tsbRun.Enabled = mnuRun.Enabled;
                tsbRemove.Enabled = mnuRemove.Enabled;

                if (level == ReportLevel)
                {
                    // Reads the report by the selected node's Name; any failure here goes to the
                    // catch below.
                    var report = SqlUtil.DatabaseConnection.GetReport(trvReportList.SelectedNode.Name);
                    txtSelectedReportName.Text = report.Name;
                    txtSelectedReportId.Text = report.Id;
                    txtSelectedReportVersion.Text = report.Version.ToString();
                    txtSelectedReportDescription.Text = report.Description.Trim();
                    txtSelectedReportModificationDate.Text = report.ModificationDate.ToString(Util.SystemCulture);
                    txtSelectedReportCreationDate.Text = report.CreationDate.ToString(Util.SystemCulture);
                    pnlSelectedReport.Visible = true;
                }
            }
            catch (Exception e)
            {
                // For a category or report, a failure rebuilds the tree, which re-selects by name
                // or falls back to the root. Only a failure at root level is shown to the user.
                if (level > RootLevel)
                {
                    UpdateReportList();
                }
                else
                {
                    MessageBoxUtil.Error($"Ocorreu um erro ao atualizar a visualização dos menus.", e);
                }
            }
        }

        /// <summary>
        /// Looks for a node whose Name equals the given id, selects it and updates the window for
        /// its level. The outer loop walks the root, the middle loop walks category nodes (level 1)
        /// and the innermost loop walks report nodes (level 2), so a category id or a report id can
        /// both be matched.
        /// </summary>
        private void SelectNode(string name = null)
        {
            foreach (TreeNode categoryNode in trvReportList.Nodes)
            {
                foreach (TreeNode reportNode in categoryNode.Nodes)
                {
                    if (reportNode.Name == name)
                    {
                        trvReportList.SelectedNode = reportNode;
                        UpdateSelectedItemWindow(reportNode.Level);
                        return;
                    }

                    foreach (TreeNode subReportNode in reportNode.Nodes)
                    {
                        if (subReportNode.Name == name)
                        {
                            trvReportList.SelectedNode = subReportNode;
                            UpdateSelectedItemWindow(subReportNode.Level);
                            return;
                        }
                    }
                }
            }

            // No match, including a null or empty name, clears the selection and shows the root
            // state with the panel hidden.
            trvReportList.SelectedNode = null;
            UpdateSelectedItemWindow(RootLevel);
        }

        private void mnuRun_Click(object sender, EventArgs e)
        {
            RunReport();
        }

        private void mnuImport_Click(object sender, EventArgs e)
        {
            ImportReport();
        }

        private void mnuExport_Click(object sender, EventArgs e)
        {
            ExportReport();
        }

        private void mnuNew_Click(object sender, EventArgs e)
        {
            NewReport();
        }

        private void mnuEdit_Click(object sender, EventArgs e)
        {
            EditReport();
        }

        private void mnuProperties_Click(object sender, EventArgs e)
        {
        }

        private void mnuCopy_Click(object sender, EventArgs e)
        {
            CopyReport();
        }

        private void mnuRemove_Click(object sender, EventArgs e)
        {
            RemoveReport();
        }

        private void mnuNewCategory_Click(object sender, EventArgs e)
        {
            NewCategory();
        }

        /// <summary>
        /// The tree is rebuilt after the dialog closes, whether it was confirmed or cancelled, so a
        /// saved category appears at once.
        /// </summary>
        private void NewCategory()
        {
            using (var newCategoryWindow = new NewCategory(""))
            {
                try
                {
                    newCategoryWindow.ShowDialog(this);
                }
                catch (Exception exception)
                {
                    MessageBoxUtil.Error("Ocorreu um erro ao inserir nova Categoria.", exception);
                }
            }

            UpdateReportList();
        }

        private void NewReport()
        {
            // Example: with category node "7" selected, or a report under it, the parent is 7.
            // With the root selected, its Name "-1" gives -1, and with nothing selected the value
            // is also -1.
            var parentCategory = trvReportList.SelectedNode == null
                ? -1
                : Convert.ToInt64((trvReportList.SelectedNode.Level == ReportLevel
                    ? trvReportList.SelectedNode.Parent
                    : trvReportList.SelectedNode).Name);

            using (var editWindow = new EditReport("Novo Relatório", parentCategory))
            {
                try
                {
                    editWindow.ShowDialog(this);
                }
                catch (Exception exception)
                {
                    MessageBoxUtil.Error("Ocorreu um erro ao inserir novo relatório.", exception);
                }
            }

            UpdateReportList();
        }

        private void ExportReport()
        {
            // The selected node decides the scope: the root exports every report, a category
            // exports its reports, and a report exports only itself.
            if (trvReportList.SelectedNode != null)
            {
                var nReport = 0;
                var fbd = new FolderBrowserDialog() { Description = "Diretório a ser exportado", RootFolder = Environment.SpecialFolder.Desktop };
                if (fbd.ShowDialog(this) == DialogResult.OK)
                {
                    nReport = DoExport(fbd.SelectedPath, trvReportList.SelectedNode);
                }

                if (nReport > 0)
                {
                    // The argument fills both placeholders, so 1 gives the singular message and 3
                    // gives "Relatórios exportados".
                    MessageBoxUtil.Info("Relatório{0} exportado{0} com sucesso.", nReport == 1 ? "" : "s");
                }

                UpdateReportList();
            }
        }

        private void ImportReport()
        {
            var ofd = new OpenFileDialog() { Filter = @"Arquivos de Relatório (.mrt)|*.mrt|Todos os arquivos (*.*)|*.*", Multiselect = true };
            // The dialog result is not checked; on cancel FileNames is empty, DoImport returns 0
            // and no message is shown.
            ofd.ShowDialog(this);
            var reportsImported = DoImport(ofd.FileNames);
            if (reportsImported > 0)
            {
                MessageBoxUtil.Info(reportsImported == 1
                    ? "Relatório importado com sucesso."
                    : reportsImported + " relatórios importados com sucesso.");
            }

            UpdateReportList();
        }

        private void RemoveReport()
        {
            if (trvReportList.SelectedNode != null)
            {
                try
                {
                    // A selected category deletes the category after confirmation. Any other
                    // selected node is passed to DeleteReport by its Name.
                    if (trvReportList.SelectedNode.Level == CategoryLevel)
                    {
                        if (
                            MessageBoxUtil.Question(
                                "Deseja realmente excluir os relatórios contidos na Categoria \"" + trvReportList.SelectedNode.Text + "\"?", false))
                        {
                            SqlUtil.DatabaseConnection.DeleteCategory(trvReportList.SelectedNode.Name);
                            UpdateReportList();
                        }
                    }
                    else
                    {
                        if (
                            MessageBoxUtil.Question(
                                "Deseja realmente excluir o relatório \"" + trvReportList.SelectedNode.Text + "\"?", false))
                        {
                            SqlUtil.DatabaseConnection.DeleteReport(trvReportList.SelectedNode.Name);
                            UpdateReportList();
                        }
                    }

                }
                catch (Exception e)
                {
                    MessageBoxUtil.Error("Ocorreu um erro ao excluir o(s) registro(s).", e);
                }
            }
        }

        private void EditReport()
        {
            if (trvReportList.SelectedNode != null)
            {
                try
                {
                    // The edit dialog gets the report's category id: the parent of a report node,
                    // or the node itself when a category is selected.
                    var report = SqlUtil.DatabaseConnection.GetReport(trvReportList.SelectedNode.Name);
                    if (report.Valid)
                    {
                        using (var editWindow = new EditReport("Editar Relatório", Convert.ToInt64((trvReportList.SelectedNode.Level == CategoryLevel ? trvReportList.SelectedNode : trvReportList.SelectedNode.Parent).Name),
                            report) { NewReport = false })
                            editWindow.ShowDialog(this);

                        // The report is re-selected by its id after the tree is rebuilt so the
                        // panel shows the saved values.
                        UpdateReportList();
                        SelectNode(report.Id);
                    }
                    else
                    {
                        MessageBoxUtil.Warning("O relatório \"{0}\" não é válido ou possui alterações externas.", report.Name);
                    }
                }
                catch (Exception e)
                {
                    MessageBoxUtil.Error("Ocorreu um erro ao editar o relatório.", e);
                }
            }
        }

        private void RunReport()
        {
            if (trvReportList.SelectedNode == null)
            {
                return;
            }

            // Checks run in order: the report must still exist, be valid, belong to this system
            // and, for client installs, match the serial number. A missing report only refreshes
            // the tree, which drops the stale node.
            var report = SqlUtil.DatabaseConnection.GetReport(trvReportList.SelectedNode.Name);
            if (report == null)
            {
                UpdateReportList();
                return;
            }

            if (!report.Valid)
            {
                MessageBoxUtil.Warning("O relatório \"{0}\" não é válido ou possui alterações externas.", report.Name);
                return;
            }

            if (report.System != Util.SystemName)
            {
                MessageBoxUtil.Warning("O relatório \"{0}\" não pertece a este sistema.", report.Name);
                return;
            }

            if (Util.IsClient && report.Lic != Util.SerialNumber)
            {
                MessageBoxUtil.Warning("O relatório \"{0}\" não está autorizado para este cliente.", report.Name);
                return;
            }

            try
            {
                // The report definition goes in as bytes, and every named connection known to
                // SqlUtil is added so the report can query any of them.
                var reportConfig = new Torravo.DevReport.Report.ReportConfiguration { ReportXML = report.GetBytes() };
                foreach (var key in SqlUtil.Connections.Keys)
                {
                    reportConfig.AddConnection(key, SqlUtil.Connections[key]);
                }

                new FilterWindow(reportConfig) { ReportContractCode = report.Contract }.Run(this);

                UpdateReportList();
                SelectNode(report.Id);
            }
            catch (Exception e)
            {
                MessageBoxUtil.Error("Ocorreu um erro ao carregar a tela de filtro do relatório.", e);
            }
        }

        private void CopyReport()
        {
            if (trvReportList.SelectedNode != null)
            {
                try
                {
                    var report = SqlUtil.DatabaseConnection.GetReport(trvReportList.SelectedNode.Name);
                    if (report.Valid)
                    {
                        // The copy is saved as a new report in the same category as the original,
                        // with " - Cópia" appended to the default name. This path uses the
                        // parent's Name, so it expects a report node to be selected.
                        using (var editWindow = new EditReport("Duplicar Relatório", Convert.ToInt64(trvReportList.SelectedNode.Parent.Name), report)
                        {
                            NewReport = true,
                            DefaultName = trvReportList.SelectedNode.Text + " - Cópia"
                        })
                        {
                            editWindow.ShowDialog(this);
                            // Only a confirmed dialog reports success and refreshes. Selection
                            // returns to the original report's id, not to the new copy.
                            if (editWindow.OkPressed)
                            {
                                MessageBoxUtil.Info(@"Relatório duplicado com sucesso.");

                                UpdateReportList();
                                SelectNode(report.Id);
                            }
                        }
                    }
                    else
                    {
                        MessageBoxUtil.Warning("O relatório \"{0}\" não é válido ou possui alterações externas.", report.Name);
                    }
                }
                catch (Exception e)
                {
                    MessageBoxUtil.Error("Ocorreu um erro ao duplicar o relatório.", e);
                }
            }
        }

        #region Filter

        /// <summary>
        /// Current filter, always trimmed and never null; UpdateReportList passes it to the
        /// database query.
        /// </summary>
        private string _searchTerm;

        /// <summary>
        /// Each keystroke re-queries the database and rebuilds the tree with the new filter. The
        /// reset "x" label shows only while the trimmed term is not empty.
        /// </summary>
        private void txtSearch_TextChanged(object sender, EventArgs e)
        {
            _searchTerm = txtSearch.Text.Trim();
            lblResetSearch.Visible = _searchTerm.Length > 0;
            UpdateReportList();
        }

        private void lblResetSearch_Click(object sender, EventArgs e)
        {
            // Clearing the text fires TextChanged, which empties the filter, hides the "x" and
            // reloads the full list.
            txtSearch.Text = string.Empty;
            txtSearch.Focus();
        }

        private void txtSearch_Leave(object sender, EventArgs e)
        {
            // txtLabelSearch is a placeholder text box drawn over the search box. It comes back
            // only when the trimmed term is empty. Example: "  " trims to "", so the placeholder
            // returns and the spaces are cleared.
            txtLabelSearch.Visible = _searchTerm.Length == 0;
            if (txtLabelSearch.Visible)
                txtSearch.Text = string.Empty;
        }

        private void txtSearch_Enter(object sender, EventArgs e)
        {
            txtLabelSearch.Visible = false;
        }

        /// <summary>
        /// Shared by the placeholder and the background box so a click or focus on either moves
        /// focus into the real search box.
        /// </summary>
        private void lblSearch_Click(object sender, EventArgs e)
        {
            txtSearch.Focus();
        }

        #endregion Filter

        #region TreeView

        /// <summary>
        /// Runs on every selection change, including changes made by SelectNode and by DragOver
        /// while a node is dragged.
        /// </summary>
        private void trvReportList_AfterSelect(object sender, TreeViewEventArgs e)
        {
            UpdateSelectedItemWindow(e.Node.Level);
        }

        private void trvReportList_NodeMouseDoubleClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            if (e.Node.Level == ReportLevel)
            {
                RunReport();
            }
        }

        /// <summary>
        /// Enter runs a report, F2 renames a category, and Delete removes whatever is selected when
        /// the user may remove.
        /// </summary>
        private void trvReportList_KeyDown(object sender, KeyEventArgs e)
        {
            if (trvReportList.SelectedNode != null)
            {
                if (trvReportList.SelectedNode.Level == ReportLevel && e.KeyCode == Keys.Return)
                {
                    RunReport();
                }
                else if (trvReportList.SelectedNode.Level == CategoryLevel && e.KeyCode == Keys.F2)
                {
                    trvReportList.SelectedNode.BeginEdit();
                }
                else if (e.KeyCode == Keys.Delete && (!Util.IsClient || Util.IsUserAdmin))
                {
                    RemoveReport();
                }
            }
        }

        private void trvReportList_AfterLabelEdit(object sender, NodeLabelEditEventArgs e)
        {
            // The edit is always cancelled so the tree never keeps the typed text. A successful
            // rename shows up only when UpdateReportList reloads names from the database.
            e.CancelEdit = true;
            try
            {
                // Label is null when the user ends the edit without a change. Blank names and
                // names that Util.NotFilenameCharValid flags are dropped silently, keeping the old
                // name.
                if (e.Label == null || e.Label.Trim().Length == 0 || Util.NotFilenameCharValid(e.Label))
                {
                    return;
                }

                var newCategoryName = e.Label.Trim();
                // The trimmed name is checked against existing categories before the update, so
                // two categories cannot share a name through renaming.
                if (SqlUtil.DatabaseConnection.ExistsCategory(newCategoryName))
                {
                    MessageBoxUtil.Warning($"Já existe uma Categoria com este nome.");
                    return;
                }

                SqlUtil.DatabaseConnection.UpdateCategory(e.Node.Name, newCategoryName);

                UpdateReportList();
                // e.Node belongs to the tree that was just cleared, but its Name is the category
                // id, which still matches the rebuilt node.
                SelectNode(e.Node.Name);
            }
            catch (Exception exception)
            {
                MessageBoxUtil.Error("Ocorreu um erro ao alterar o nome da Categoria.", exception);
            }
        }

        private void trvReportList_BeforeLabelEdit(object sender, NodeLabelEditEventArgs e)
        {
            // Only category nodes can be renamed, and client installs also need an admin user,
            // matching who can see the category menu.
            if (e.Node.Level != CategoryLevel || (Util.IsClient && !Util.IsUserAdmin))
            {
                e.CancelEdit = true;
            }
        }

        private void trvReportList_AfterCollapse(object sender, TreeViewEventArgs e)
        {
            // Root and category nodes swap between the open and closed images from imlTree.
            // SelectedImageKey is set too, so a selected node shows the same image instead of the
            // tree's default selected image.
            if (e.Node.Level != ReportLevel)
            {
                e.Node.ImageKey = @"categoryClose";
                e.Node.SelectedImageKey = e.Node.ImageKey;
            }
        }

        private void trvReportList_AfterExpand(object sender, TreeViewEventArgs e)
        {
            if (e.Node.Level != ReportLevel)
            {
                e.Node.ImageKey = @"categoryOpen";
                e.Node.SelectedImageKey = e.Node.ImageKey;
            }
        }

        private void trvReportList_DragDrop(object sender, DragEventArgs e)
        {
            //File drop
            if (e.Data.GetDataPresent(DataFormats.FileDrop, false))
            {
                // Files or folders dropped from outside go through the same import as the menu,
                // after confirmation; folders are expanded by DoImport.
                if (MessageBoxUtil.Question("Deseja realizar a importação dos arquivos arrastados?", yesDefault: true))
                {
                    var reportsImported = DoImport((string[]) e.Data.GetData(DataFormats.FileDrop));
                    if (reportsImported > 0)
                    {
                        MessageBoxUtil.Info(reportsImported == 1
                            ? "Relatório importado com sucesso."
                            : reportsImported + " relatórios importados com sucesso.");
                    }

                    UpdateReportList();
                }
            }
            else
            {
                // Moving a report node: dropping on the root does nothing, and dropping on a
                // report uses that report's category.
                var draggedNode = (TreeNode) e.Data.GetData(typeof(TreeNode));
                var destinationNode = trvReportList.GetNodeAt(trvReportList.PointToClient(new System.Drawing.Point(e.X, e.Y)));

                if (destinationNode.Level == RootLevel)
                {
                    return;

                }

                if (destinationNode.Level == ReportLevel)
                {
                    destinationNode = destinationNode.Parent;
                }

                // The dragged report's id and the target category's id are passed to the database;
                // the tree is then rebuilt and the moved report re-selected.
                SqlUtil.DatabaseConnection.AlterReportCategory(draggedNode.Name, destinationNode.Name);

                UpdateReportList();
                SelectNode(draggedNode.Name);
            }
        }

        private void trvReportList_DragEnter(object sender, DragEventArgs e)
        {
            e.Effect = DragDropEffects.None;

            // Dropping uses the same rule as Import and Remove: not a client install, or an admin
            // user. Otherwise the effect stays None and DragDrop is never raised.
            if (!Util.IsClient || Util.IsUserAdmin)
            {
                if (e.Data.GetDataPresent(DataFormats.FileDrop, false) || e.Data.GetDataPresent(typeof(TreeNode)))
                {
                    e.Effect = DragDropEffects.All;
                }
            }
        }

        private void trvReportList_ItemDrag(object sender, ItemDragEventArgs e)
        {
            // The dragged node is selected first so the panel reflects it. Only report nodes start
            // a drag, so a category can be selected this way but not moved.
            var nodeToDrag = (TreeNode) e.Item;

            trvReportList.SelectedNode = nodeToDrag;

            if (nodeToDrag.Level == ReportLevel)
            {
                DoDragDrop(nodeToDrag, DragDropEffects.Move);
            }
        }

        private void trvReportList_DragOver(object sender, DragEventArgs e)
        {
            if (e.Data.GetDataPresent(typeof(TreeNode)))
            {
                // The drop target is found from screen coordinates converted to tree coordinates.
                // Empty space or the root refuses the drop.
                var destinationNode = trvReportList.GetNodeAt(trvReportList.PointToClient(new System.Drawing.Point(e.X, e.Y)));
                if (destinationNode == null || destinationNode.Level == RootLevel)
                {
                    e.Effect = DragDropEffects.None;
                    return;
                }

                e.Effect = DragDropEffects.Move;

                if (destinationNode.Level == ReportLevel)
                {
                    destinationNode = destinationNode.Parent;
                }

                // Selecting the target category highlights where the report will land; this also
                // fires AfterSelect, so the panel and actions follow the hover.
                trvReportList.SelectedNode = destinationNode;
            }
        }

        #endregion TreeView

        /// <summary>
        /// Imports .mrt files and folders, returning how many reports were inserted or updated.
        /// createdCategories is shared with recursive calls so each missing category name is chosen
        /// only once per import.
        /// </summary>
        private int DoImport(IEnumerable<string> fileNames, Dictionary<string, Category> createdCategories = null)
        {
            var ret = 0;

            if (createdCategories == null)
            {
                createdCategories = new Dictionary<string, Category>();
            }

            foreach (var fileName in fileNames)
            {
                //Importação dos arquivos
                if (File.Exists(fileName))
                {
                    try
                    {
                        using (var sr = new StreamReader(fileName))
                        {
                            // The whole file text is passed to the Report constructor. The same
                            // checks as RunReport follow: valid, same system, and matching serial
                            // number on client installs.
                            var report = new Report(sr.ReadToEnd());

                            if (!report.Valid)
                            {
                                MessageBoxUtil.Warning("O arquivo \"" + fileName +
                                                       "\" não representa um relatório válido ou foi editado externamente.");
                            }
                            else
                            {
                                if (report.System != Util.SystemName)
                                {
                                    MessageBoxUtil.Warning(
                                        "O relatório \"{0}\" é pertencente ao sistema {1}.", report.Name, report.System);
                                }
                                else
                                {
                                    if (Util.IsClient && report.Lic != Util.SerialNumber)
                                    {
                                        MessageBoxUtil.Warning(
                                            "O relatório \"{0}\" é pertencente ao cliente {1}.", report.Name, report.Lic);
                                    }
                                    else
                                    {
                                        // A report whose id already exists is overwritten but
                                        // keeps its current database category; the category in the
                                        // file is ignored.
                                        if (SqlUtil.DatabaseConnection.ExistsReport(report.Id))
                                        {
                                            var reportInDatabase = SqlUtil.DatabaseConnection.GetReport(report.Id);
                                            report.Category = reportInDatabase.Category;
                                            SqlUtil.DatabaseConnection.UpdateReport(report.Id, report);
                                        }
                                        else
                                        {
                                            // For a new report, the category comes from an earlier
                                            // choice in this import, or from an existing category
                                            // with the same name.
                                            if (createdCategories.TryGetValue(report.Category.Name, out var category))
                                            {
                                                report.Category = category;
                                            }
                                            else
                                            {
                                                report.Category.Id = SqlUtil.DatabaseConnection.GetCategoryId(report.Category.Name);
                                                // A -1 id means no category has that name, so the
                                                // user picks or creates one. Cancelling skips this
                                                // file without counting it, and the choice is cached
                                                // for later files with the same category name.
                                                if (report.Category.Id == -1)
                                                {
                                                    using (var chooseCategory = new ChooseCategory(report.Category.Name))
                                                    {
                                                        chooseCategory.ShowDialog(this);
                                                        if (!chooseCategory.OkPressed)
                                                        {
                                                            continue;
                                                        }

                                                        createdCategories[report.Category.Name] = chooseCategory.ReportCategory;
                                                        report.Category = chooseCategory.ReportCategory;
                                                    }
                                                }
                                            }

                                            SqlUtil.DatabaseConnection.NewReport(report);
                                        }

                                        // Counts both updates and inserts; warnings and skipped
                                        // files do not count.
                                        ret++;
                                    }
                                }
                            }
                        }

                    }
                    catch (Exception exception)
                    {
                        MessageBoxUtil.Error("Ocorreu um erro ao importar o arquivo " + fileName + ".", exception);
                    }
                }
                else if (Directory.Exists(fileName))
                {
                    try
                    {
                        // Directory.GetFiles returns only the files directly in the folder, so
                        // subfolders inside it are not imported.
                        ret += DoImport(Directory.GetFiles(fileName), createdCategories);
                    }
                    catch (Exception)
                    {
                        MessageBoxUtil.Warning("O diretório \"" + fileName +
                                               "\" não está acessível.");
                    }
                }
                else
                {
                    MessageBoxUtil.Warning("O arquivo localizado em \"" + fileName +
                                           "\" não é válido ou não está acessível.");
                }
            }

            return ret;
        }

        /// <summary>
        /// Writes one .mrt file per exportable report under path and returns how many files were
        /// written. Reports that are missing, invalid or from another system are skipped, missing
        /// ones without a message.
        /// </summary>
        private int DoExport(string path, TreeNode node)
        {
            var ret = 0;
            var exported = new Dictionary<string, int>();

            // A category node keeps its direct children, the reports. The root is flattened across
            // all categories, and a single report becomes a one-item list.
            IEnumerable reports = node.Nodes;
            switch (node.Level)
            {
                case RootLevel:
                    reports = reports.Cast<TreeNode>()
                        .SelectMany(categoryNode => categoryNode.Nodes.Cast<TreeNode>(), (categoryNode, reportNode) =>
                            reportNode).ToList();
                    break;
                case ReportLevel:
                    reports = new[] { node };
                    break;
            }

            foreach (TreeNode reportNode in reports)
            {
                var report = SqlUtil.DatabaseConnection.GetReport(reportNode.Name);
                if (report == null)
                    continue;

                if (!report.Valid || report.System != Util.SystemName)
                {
                    MessageBoxUtil.Warning("O relatório \"{0}\" não é válido ou possui alterações externas.", report.Name);
                    continue;
                }

                // Example: category "Contas a Pagar" and report "Resumo Mensal" give
                // "Contas_a_Pagar_-_Resumo_Mensal".
                var catName = report.Category.Name.Replace(" ", "_");
                var repName = report.Name.Replace(" ", "_");
                var outputFilename = catName + "_-_" + repName;

                // Names already used in this export get a counter. The stored value is always 1,
                // so the first retry is (2): a second "A_-_B" becomes "A_-_B_(2)" and a third
                // becomes "A_-_B_(3)".
                if (exported.TryGetValue(outputFilename, out var i))
                {
                    var outputFilenameFix = outputFilename;
                    while (exported.ContainsKey(outputFilenameFix))
                    {
                        outputFilenameFix = string.Format("{0}_({1})", outputFilename, ++i);
                    }

                    outputFilename = outputFilenameFix;
                }

                // The name is reserved before writing, so a file the user declines to overwrite
                // still pushes later duplicates to the next counter.
                exported.Add(outputFilename, 1);
                var outputFullname = outputFilename + ".mrt";
                {
                    try
                    {
                        var fullFilename = Path.Combine(path, outputFullname);
                        if (File.Exists(fullFilename))
                        {
                            // Declining the overwrite skips this report without counting it and
                            // moves to the next.
                            if (!MessageBoxUtil.Question($"O arquivo \"{outputFullname}\" já existe, deseja sobreescreve-lo?", false))
                            {
                                continue;
                            }
                        }

                        using (var sw = new StreamWriter(fullFilename))
                        {
                            sw.Write(report.GetMrt());
                            // The count grows only after the StreamWriter opens and the text is
                            // written.
                            ret++;
                        }
                    }
                    catch (Exception e)
                    {
                        MessageBoxUtil.Error(string.Format("Ocorreu um erro ao exportar o relatório {0}.",
                            outputFullname), e);
                    }
                }
            }

            return ret;
        }

        /// <summary>
        /// Attached to the form and its direct child controls, so Escape closes the window from
        /// most places.
        /// </summary>
        private void KeyDownEscape(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
            {
                Close();
            }
        }
    }
}
