/*
 * Runs the given query while the window is being built and loads the whole result into a DataTable
 * bound to a read-only grid that selects one row at a time. Double-click, Enter and the Selecionar
 * button all go through SelectCurrent. SelectCurrent stores the first column of the current row,
 * sets Selected and closes the window. Cancel or Escape closes with Selected left false, and
 * callers read Selected and SelectedValue after the window closes.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// Lookup for a filter field: runs the variable's "/* SQL=... */" query on the system database and returns the first
    /// column of the row chosen (double-click, Enter or Selecionar).
    /// </summary>
    internal class QueryWindow : Form
    {
        private readonly DataGridView grdResult;

        public QueryWindow(string sql, string title, Form owner)
        {
            Text = title;
            ClientSize = new Size(600, 400);
            MinimizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            if (owner != null) Icon = owner.Icon;

            grdResult = new DataGridView
            {
                Location = new Point(12, 12), Size = new Size(576, 340), ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false, RowHeadersVisible = false,
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells,
                Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right
            };
            var btnSelect = new Button { Location = new Point(370, 362), Size = new Size(106, 26), Text = "&Selecionar", Anchor = AnchorStyles.Bottom | AnchorStyles.Right };
            var btnCancel = new Button { Location = new Point(482, 362), Size = new Size(106, 26), Text = "&Cancelar", DialogResult = DialogResult.Cancel, Anchor = AnchorStyles.Bottom | AnchorStyles.Right };

            // A RowIndex of -1 is the column header row, so double-clicking a header selects
            // nothing.
            grdResult.CellDoubleClick += (s, e) => { if (e.RowIndex >= 0) SelectCurrent(); };
            grdResult.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Return)
                {
                    // Marking Enter as handled keeps the grid from moving to the next row first,
                    // so the row the user sees is the one returned.
                    e.Handled = true;
                    SelectCurrent();
                }
            };
            btnSelect.Click += (s, e) => SelectCurrent();

            Controls.Add(grdResult);
            Controls.Add(btnSelect);
            Controls.Add(btnCancel);
            CancelButton = btnCancel;

            var table = new DataTable();
            // Because the query runs in the constructor, a failing query throws before the window
            // can be shown. The reader is disposed once Load has consumed it.
            using (var reader = SqlUtil.DatabaseConnection.ExecuteQuery(sql))
                table.Load(reader);
            grdResult.DataSource = table;
        }

        public bool Selected { get; private set; }

        public object SelectedValue { get; private set; }

        private void SelectCurrent()
        {
            var row = grdResult.CurrentRow;
            // Nothing happens, and the window stays open, when there is no current row or the
            // result has no columns.
            if (row == null || row.Index < 0 || grdResult.Columns.Count == 0)
                return;

            // Only a null cell value becomes an empty string; a database NULL bound from the table
            // arrives as DBNull and is returned as is.
            SelectedValue = row.Cells[0].Value ?? string.Empty;
            Selected = true;
            Close();
        }
    }
}
