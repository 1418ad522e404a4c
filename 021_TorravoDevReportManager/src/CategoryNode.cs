/*
 * Groups report entries under one category and builds a WinForms tree branch from them; Add queues
 * a child node per report and GetTreeNode wraps those children under a node keyed by the category
 * Id.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Torravo.DevReport.Manager
{
    internal class CategoryNode
    {
        public CategoryNode(string id, string name)
        {
            Id = id;
            Name = name;
            Reports = new List<TreeNode>();
        }

        public string Id { get; set; }
        public string Name { get; set; }
        public List<TreeNode> Reports { get; private set; }

        public void Add(string id, string name)
        {
            // The node's Name holds the report id, so key lookups in the tree find the report.
            Reports.Add(new TreeNode(name) { Name = id, ImageIndex = 1, SelectedImageIndex = 1 });
        }

        public TreeNode GetTreeNode()
        {
            return new TreeNode(Name, Reports.ToArray()) { Name = Id };
        }
    }
}
