/*
 * Builds a modal filter dialog from the variables of a report definition, then runs the report
 * with the values the user typed. The constructor loads the report XML and calls AddField once per
 * named variable. AddField creates a row of controls and stores it as a Filter in _variables,
 * keyed by control name. The constructor then sizes the window to fit the visible rows. Run either
 * shows the dialog or, when no rows exist, generates at once. RunReport writes every row into the
 * shared ReportConfiguration, checks ranges and mandatory rows, copies system values, then shows
 * the report.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;
using Torravo.DevReport.Report;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// The dialog owns the per-variable controls. It reads and writes the ReportConfiguration it
    /// receives, and that configuration is what the generated report uses.
    /// </summary>
    public class FilterWindow : Form
    {
        #region Class Filter

        /// <summary>
        /// One entry per input control. A range variable produces two entries that share the same
        /// Variable: First is true for the lower bound and false for the upper bound.
        /// </summary>
        private class Filter
        {
            /// <summary>
            /// Key of the entry in _variables and name of the control. For ranges it ends in "_ini"
            /// or "_fim".
            /// </summary>
            public string Name { get; set; }
            /// <summary>
            /// Type name with any "List" or "Range" suffix removed. For example, "DateTimeRange"
            /// becomes "DateTime".
            /// </summary>
            public string Type { get; set; }
            /// <summary>
            /// Holds TypeVariationList, TypeVariationRange or an empty string, and tells RunReport
            /// how to store the value.
            /// </summary>
            public string TypeVariation { get; set; }
            public StiVariable Variable { get; set; }
            public Control Field { get; set; }
            /// <summary>
            /// False only for the second (upper-bound) control of a range. In RunReport it also
            /// picks whether a blank date or time falls back to the low or the high extreme.
            /// </summary>
            public bool First { get; set; }
            /// <summary>
            /// True unless the variable's Category equals "OPCIONAL", ignoring case.
            /// </summary>
            public bool Mandatory { get; set; }
        }

        #endregion

        /// <summary>
        /// SQL rows open a QueryWindow. Image rows open a file picker.
        /// </summary>
        private enum QueryType { SQL, Image };

        /// <summary>
        /// Row height, also used by the constructor's height estimate. Each row is counted as 27 +
        /// 6 = 33 pixels.
        /// </summary>
        private const int FieldPanelHeight = 27;
        private const int FieldPanelSeparation = 6;
        /// <summary>
        /// Above this many visible rows, the height estimate assumes two rows share a line.
        /// </summary>
        private const int FieldCountForDual = 9;
        /// <summary>
        /// Suffixes matched against the end of the Stimulsoft variable type name. Their lengths (4
        /// and 5) are hard-coded in AddField's Substring calls.
        /// </summary>
        private const string TypeVariationList = "List";
        private const string TypeVariationRange = "Range";

        /// <summary>
        /// Receives every value in RunReport. It is also passed to CustomReport.Config, so both
        /// paths write to the same object.
        /// </summary>
        private readonly ReportConfiguration _reportConfig;
        /// <summary>
        /// Every input control created by AddField, keyed by control name. QueryButtonClick also
        /// uses these keys as {placeholders} in lookup SQL.
        /// </summary>
        private readonly Dictionary<string, Filter> _variables;
        /// <summary>
        /// Names of report variables that exist in Util.SystemVariables. These get no control and
        /// are copied into the configuration at the end of RunReport.
        /// </summary>
        private readonly List<string> _systemVariables;

        /// <summary>
        /// Running counter for NextTabIndex. It gives controls consecutive tab stops in creation
        /// order.
        /// </summary>
        private int _tabIndex;

        private System.ComponentModel.IContainer components = null;
        private Button btnRun;
        private Button btnCancel;
        private FlowLayoutPanel flpFields;
        private Label lblNoFilters;

        /// <summary>
        /// When positive, and no "PRONIMnmCliente" system value exists, this becomes the customer
        /// text in the report footer.
        /// </summary>
        public int ReportContractCode { get; set; }

        public FilterWindow(ReportConfiguration reportConfig)
        {
            // Designer controls must exist before AddField adds rows to flpFields.
            InitializeComponent();
            Util.SetIcon(this);
            _tabIndex = 0;
            _variables = new Dictionary<string, Filter>();
            _reportConfig = reportConfig;
            _systemVariables = new List<string>();

            var stiReport = new StiReport();
            // The report is loaded only to read its variables and name. Generation later goes
            // through CustomReport with _reportConfig.
            stiReport.Load(_reportConfig.ReportXML);

            foreach (StiVariable stiVariable in stiReport.Dictionary.Variables)
            {
                // Unnamed variables are skipped. RequestFromUser is switched off because this
                // dialog collects the values itself.
                if (!string.IsNullOrEmpty(stiVariable.Name))
                {
                    stiVariable.RequestFromUser = false;
                    AddField(stiVariable);
                }
            }

            // Buttons are numbered after all field controls, so tabbing reaches Run and Cancel
            // last.
            btnRun.TabIndex = NextTabIndex();
            btnCancel.TabIndex = NextTabIndex();

            Text = stiReport.ReportName;

            // Counts only the visible lower-bound rows: rows of type Guid, Object or Bitmap are
            // hidden, and range upper bounds share a row. This count drives the empty-message
            // label and the height estimate.
            var firstFieldCount = _variables.Values.Count(d => !"|Guid|Object|Bitmap|".Contains(d.Type) && d.First);
            lblNoFilters.Visible = firstFieldCount == 0;

            int extraHeight;
            // Up to nine rows, the window shrinks to minimum width and the estimate is one row per
            // line. For example, 4 rows need 4*33 = 132 pixels, which is under the panel's 180, so
            // the window does not grow.
            if (firstFieldCount <= FieldCountForDual)
            {
                Width = MinimumSize.Width;
                extraHeight = (firstFieldCount * (FieldPanelHeight + FieldPanelSeparation)) - flpFields.Height;
            }
            else
            {
                // Above nine rows, the estimate halves and rounds up. For example, 12 rows give
                // ceil(6)*33 = 198, so extraHeight = 198 - 180 = 18.
                extraHeight = ((int)(Math.Ceiling(firstFieldCount / 2D) * (FieldPanelHeight + FieldPanelSeparation))) - flpFields.Height;
            }

            if (extraHeight > 0)
            {
                var screenDimension = Screen.PrimaryScreen.Bounds;
                // Growth is capped at 98% of the primary screen height. Beyond that the panel's
                // AutoScroll takes over.
                if (flpFields.Height + extraHeight > screenDimension.Height * 0.98)
                {
                    Height = Convert.ToInt32(screenDimension.Height * 0.98);
                }
                else
                {
                    Height += extraHeight;
                }
            }
        }

        /// <summary>
        /// _variables is empty when every report variable was unnamed, a system variable or
        /// dsWhere. In that case nothing needs user input and the report runs without showing the
        /// dialog. Hidden Guid, Object and Bitmap entries still count, so they force the dialog to
        /// open.
        /// </summary>
        public void Run(Form parent)
        {
            if (_variables.Count == 0)
            {
                RunReport();
            }
            else
            {
                ShowDialog(parent);
            }
        }

        /// <summary>
        /// Errors from RunReport's preparation phase arrive wrapped, with the real cause as
        /// InnerException, which is passed to the error box.
        /// </summary>
        private void btnRun_Click(object sender, EventArgs e)
        {
            try
            {
                RunReport();
            }
            catch (Exception ex)
            {
                MessageBoxUtil.Error(ex.Message, ex.InnerException);
            }
        }

        /// <summary>
        /// Runs in two phases. The first writes every row into _reportConfig and validates it; any
        /// failure there is rethrown wrapped in a generic exception. The second shows the report,
        /// and its errors are reported here. A validation failure shows a warning and returns
        /// before anything is shown.
        /// </summary>
        private void RunReport()
        {
            var mandatoryFields = new List<Filter>();
            var customReport = new CustomReport();
            try
            {
                customReport.Config = _reportConfig;

                // The footer customer text is chosen in increasing priority: the default text,
                // then ReportContractCode when positive, then the "PRONIMnmCliente" system value.
                var customerName = "VERSÃO DE DESENVOLVIMENTO";
                if (ReportContractCode > 0)
                {
                    customerName = ReportContractCode.ToString();
                }
                if (Util.SystemVariables.ContainsKey("PRONIMnmCliente"))
                {
                    customerName = Util.SystemVariables["PRONIMnmCliente"];
                }
                customReport.FooterMark = "Relatório Customizado - " + customerName;

                foreach (var key in _variables.Keys)
                {
                    var filter = _variables[key];
                    // Set when the row supplied a real value. It decides whether a mandatory row
                    // is reported as missing.
                    var notEmpty = false;

                    switch (filter.Type)
                    {
                        case "Boolean":
                            _reportConfig.SetVariable(filter.Name, ((CheckBox)filter.Field).Checked);
                            notEmpty = true;
                            break;
                        case "Image":
                            var imagePath = filter.Field.Text;
                            // An empty path leaves the variable unset. A path that cannot be
                            // loaded aborts the whole run after the warning.
                            if (!string.IsNullOrEmpty(imagePath))
                            {
                                try
                                {
                                    _reportConfig.SetVariable(filter.Name, Image.FromFile(imagePath));
                                    notEmpty = true;
                                }
                                catch
                                {
                                    MessageBoxUtil.Warning("Não foi possível carregar a imagem do campo \"{0}\".", filter.Variable.Alias);
                                    return;
                                }
                            }
                            break;
                        case "Object":
                        case "Guid":
                        // Hidden rows have no user input, so they always count as filled and never
                        // trigger the mandatory check.
                        case "Bitmap":
                            notEmpty = true;
                            break;
                        case "DateTime":
                            DateTime dDateTime;
                            // The masked text is checked for any real characters first, because
                            // the mask's separators alone are not a date.
                            if ((StringUtil.GetValueWithoutMask(filter.Field.Text).Length > 0) &&
                                DateTime.TryParse(filter.Field.Text, CultureInfo.CurrentCulture, DateTimeStyles.None, out dDateTime))
                            {
                                notEmpty = true;
                            }
                            else
                            {
                                // A blank date falls back to the widest span: the lower bound
                                // becomes DateTime.MinValue and the upper bound DateTime.MaxValue.
                                dDateTime = filter.First ? DateTime.MinValue : DateTime.MaxValue;
                            }

                            // The half value is stored under the control name, for example "X_ini"
                            // or "X_fim". The fixed month/day/year text does not depend on the
                            // current culture.
                            _reportConfig.SetVariable(filter.Name, dDateTime.ToString("MM/dd/yyyy"));

                            if (filter.TypeVariation == TypeVariationRange)
                            {
                                if (filter.First)
                                {
                                    // The lower bound starts a range object under the variable's
                                    // own name, with its upper end left null until the paired
                                    // control is processed.
                                    _reportConfig.SetVariable(filter.Variable.Name, new DateTimeRange(dDateTime, null));
                                }
                                else
                                {
                                    // Reads the second-to-last entry of _reportConfig.Variables as
                                    // the DateTimeRange created for the lower bound, fills in its
                                    // upper end, and checks the order. On failure it focuses the
                                    // field and sends Shift+Tab.
                                    var last = (DateTimeRange)_reportConfig.Variables[_reportConfig.Variables.Count - 2].Value;
                                    last.ToObject = dDateTime;
                                    if (last.FromDate.CompareTo(last.ToDate) > 0)
                                    {
                                        MessageBoxUtil.Warning("Data final não pode ser menor que a data inicial para o campo \"{0}\".", filter.Variable.Alias);
                                        filter.Field.Focus();
                                        SendKeys.Send("SHIFT+{TAB}");
                                        return;
                                    }
                                }
                            }
                            break;
                        case "TimeSpan":
                            TimeSpan timespan;
                            if ((StringUtil.GetValueWithoutMask(filter.Field.Text).Length > 0) &&
                                    TimeSpan.TryParse(filter.Field.Text, CultureInfo.CurrentCulture, out timespan))
                            {
                                notEmpty = true;
                            }
                            else
                            {
                                // A blank time falls back to 00:00:00 for the lower bound and
                                // 23:59:59 for the upper bound, covering the whole day.
                                timespan = filter.First ? TimeSpan.Zero : new TimeSpan(23, 59, 59);
                            }
                            _reportConfig.SetVariable(filter.Name, timespan);

                            if (filter.TypeVariation == TypeVariationRange)
                            {
                                if (filter.First)
                                {
                                    _reportConfig.SetVariable(filter.Variable.Name, new TimeSpanRange(timespan, null));
                                }
                                else
                                {
                                    // Same pairing as the date case: the range from the lower
                                    // bound is read two entries from the end and its upper end is
                                    // filled in.
                                    var last = (TimeSpanRange)_reportConfig.Variables[_reportConfig.Variables.Count - 2].Value;
                                    last.ToObject = timespan;
                                    if (last.FromTime.CompareTo(last.ToTime) > 0)
                                    {
                                        MessageBoxUtil.Warning("Hora final não pode ser menor que a hora inicial para o campo \"{0}\".", filter.Variable.Alias);
                                        filter.Field.Focus();
                                        SendKeys.Send("SHIFT+{TAB}");
                                        return;
                                    }
                                }
                            }
                            break;
                        default:
                            // A list row stores a StiDialogInfo holding only the key of the chosen
                            // item. With no selection the key is an empty string and the row
                            // counts as empty.
                            if (filter.TypeVariation == TypeVariationList)
                            {
                                var combo = (ComboBox)filter.Field;
                                customReport.Config.SetVariable(filter.Name, new StiDialogInfo(StiDateTimeType.DateAndTime, string.Empty, false,
                                    new[] { combo.SelectedIndex > -1 ? filter.Variable.DialogInfo.Keys[combo.SelectedIndex] : string.Empty },
                                    new[] { string.Empty }));
                                notEmpty = combo.SelectedIndex > -1;
                            }
                            else
                            {
                                // Appending string.Empty turns a null Text into "".
                                var value = filter.Field.Text + string.Empty;
                                _reportConfig.SetVariable(filter.Name, value);
                                notEmpty = value.Length > 0;

                                // A numeric or other typed range is built only when the text is
                                // non-empty. For a blank half, only the raw text is stored, with
                                // no range object.
                                if (notEmpty && filter.TypeVariation == TypeVariationRange)
                                {
                                    var nativeValue = ParseFromTypeName(filter.Type, value);
                                    if (filter.First)
                                    {
                                        // CreateInstanceFromRange finds the matching range class
                                        // by name and builds it with the parsed lower value and a
                                        // null upper end.
                                        var rangeValue = CreateInstanceFromRange(filter.Type, nativeValue, null);
                                        _reportConfig.SetVariable(filter.Variable.Name, rangeValue);
                                    }
                                    else
                                    {
                                        // The upper-bound object is typed dynamic so that any of
                                        // the range classes works. The From > To comparison is
                                        // resolved at run time on whatever types they expose.
                                        dynamic last = _reportConfig.Variables[_reportConfig.Variables.Count - 2].Value;
                                        last.ToObject = nativeValue;
                                        if (last.From > last.To)
                                        {
                                            MessageBoxUtil.Warning("O valor final não pode ser menor que o inicial para o campo \"{0}\".", filter.Variable.Alias);
                                            filter.Field.Focus();
                                            SendKeys.Send("SHIFT+{TAB}");
                                            return;
                                        }
                                    }
                                }
                            }
                            break;
                    }
                    // Range halves share one Variable, so the name check keeps a missing range
                    // from being listed twice.
                    if (filter.Mandatory && !notEmpty && mandatoryFields.Count(d => d.Variable.Name == filter.Variable.Name) == 0)
                    {
                        mandatoryFields.Add(filter);
                    }
                }

                if (mandatoryFields.Count > 0)
                {
                    // With one missing row the message needs no list. With several, their aliases
                    // are joined one per line into the message.
                    MessageBoxUtil.Warning(mandatoryFields.Count == 1 ? 
                       "Este campo tem conteúdo obrigatório." :
                       "Os seguintes campos tem conteúdo obrigatório:\r\n{0}", string.Join("\r\n", mandatoryFields.Select(d => d.Variable.Alias)));
                    var field = mandatoryFields.First().Field;
                    // Focus goes to the first missing row so the user can fill it in.
                    field.Invoke(new Action(() => field.Focus()));
                    return;
                }

                // System values are written last, so they replace any same-named value set above.
                foreach (var key in _systemVariables)
                {
                    _reportConfig.SetVariable(key, Util.SystemVariables[key]);
                }
            }
            catch(Exception ex)
            {
                throw new Exception("Ocorreu um erro ao iniciar a geração do relatório.", ex);
            }

            try
            {
                customReport.Show(true);
            }
            catch (System.Threading.ThreadAbortException)
            {
                throw;
            }
            catch (Exception ex)
            {
                MessageBoxUtil.Error("Ocorreu um erro ao gerar o relatório.", ex);
            }
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Entry point for a new variable: a null panel and a null first filter mean a new row
        /// holding a lower-bound or single control.
        /// </summary>
        private void AddField(StiVariable stiVariable)
        {
            AddField(stiVariable, null, null);
        }

        /// <summary>
        /// Builds one input control for stiVariable and registers it in _variables. With pnlField
        /// and firstFilter given, it adds the upper-bound control of a range into the existing row.
        /// For a new range it calls itself once to add that second control. Variables found in
        /// Util.SystemVariables, and the one named "dsWhere", get no control.
        /// </summary>
        private void AddField(StiVariable stiVariable, Panel pnlField, Filter firstFilter)
        {
            var first = firstFilter == null;
            Control field;
            var filterType = stiVariable.Type.Name;
            var typeVariation = string.Empty;

            // Only the name is recorded. RunReport copies the system value in later.
            if (Util.SystemVariables.ContainsKey(stiVariable.Name))
            {
                _systemVariables.Add(stiVariable.Name);
                return;
            }

            if (stiVariable.Name == "dsWhere")
            {
                return;
            }

            if (pnlField == null)
            {
                // The panel width of 358 comes before any window resize. The constructor assumes
                // at most two panels per line.
                pnlField = new Panel
                {
                    Anchor = (AnchorStyles.Left | AnchorStyles.Right),
                    Location = new Point(3, 3),
                    Name = string.Format("pnl{0}", stiVariable.Name),
                    Size = new Size(358, FieldPanelHeight),
                    TabIndex = NextTabIndex()
                };
                flpFields.Controls.Add(pnlField);
            }

            var lblField = new Label
            {
                Anchor = (AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left),
                Name = string.Format("lbl{0}{1}", stiVariable.Name, first ? string.Empty : "_to")
            };
            if (first)
            {
                lblField.Size = new Size(104, FieldPanelHeight);
                // Any trailing colon in the alias is removed before one is added, so "Cliente:"
                // and "Cliente" both show "Cliente:".
                lblField.Text = string.Format("{0}:", stiVariable.Alias.Substring(0, stiVariable.Alias.Length - (stiVariable.Alias.EndsWith(":") ? 1 : 0)));
                lblField.TextAlign = ContentAlignment.MiddleRight;
                lblField.Location = new Point(0, 0);
            }
            else
            {
                // The narrow connector label sits just right of the lower-bound control in the
                // same row.
                lblField.Size = new Size(16, FieldPanelHeight);
                lblField.Text = "a";
                lblField.TextAlign = ContentAlignment.MiddleCenter;
                lblField.Location = new Point(firstFilter.Field.Right + 3, 0);
            }
            lblField.TabIndex = NextTabIndex();
            pnlField.Controls.Add(lblField);

            // Splits the suffix off the Stimulsoft type name. For example, "Int32Range" gives
            // range mode with base type "Int32", and "StringList" gives list mode with base type
            // "String".
            if (filterType.EndsWith(TypeVariationList))
            {
                typeVariation = TypeVariationList;
                filterType = filterType.Substring(0, filterType.Length - 4);
            }
            else if (filterType.EndsWith(TypeVariationRange))
            {
                typeVariation = TypeVariationRange;
                filterType = filterType.Substring(0, filterType.Length - 5);
            }

            if (typeVariation == TypeVariationList)
            {
                var combo = new ComboBox();
                // Shows each item's value text, or its key when the value is empty. Items are
                // added by index, so SelectedIndex later maps back to DialogInfo.Keys.
                for (var i = 0; i < stiVariable.DialogInfo.Values.Length; i++)
                {
                    combo.Items.Add(stiVariable.DialogInfo.Values[i].Length > 0 ? stiVariable.DialogInfo.Values[i] : stiVariable.DialogInfo.Keys[i]);
                }
                // A DropDown style lets the user type free text when the variable allows user
                // values. RunReport reads only SelectedIndex, though.
                combo.DropDownStyle = stiVariable.DialogInfo.AllowUserValues ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
                combo.KeyDown += NextFieldOnEnter_KeyDown;
                field = combo;
            }
            else
            {
                switch (filterType)
                {
                    case "Boolean":
                        field = new CheckBox();
                        ((CheckBox)field).Checked = (bool)stiVariable.ValueObject;
                        field.Text = stiVariable.Description;
                        field.KeyDown += CheckBox_KeyDown;
                        break;
                    case "Guid":
                    case "Object":
                    case "Bitmap":
                        // Hidden rows get a plain Control placeholder, and the whole panel is
                        // hidden.
                        field = new Control();
                        pnlField.Visible = false;
                        break;
                    default:
                        field = new MaskedTextBox();
                        field.KeyDown += NextFieldOnEnter_KeyDown;
                        if (typeVariation == TypeVariationRange)
                        {
                            // A string-typed range value has no From or To parts, so today's date
                            // in dd/MM/yyyy is used instead. Otherwise each half shows its own end
                            // of the stored range.
                            if (stiVariable.ValueObject is string)
                            {
                                field.Text = DateTime.Now.ToString("dd/MM/yyyy");
                            }
                            else
                            {
                                field.Text = ((first ? ((Range)stiVariable.ValueObject).FromObject : ((Range)stiVariable.ValueObject).ToObject) ?? string.Empty).ToString();
                            }
                        }
                        else
                        {
                            field.Text = ((StiExpression)stiVariable).Value;
                        }
                        // Entering the field selects all its text.
                        field.Enter += TextFieldSetFocus;
                        switch (filterType)
                        {
                            case "Double":
                            case "Decimal":
                            case "Single":
                            case "Float":
                                field.KeyPress += TextFieldDecimal_KeyPress;
                                ((MaskedTextBox)field).TextAlign = HorizontalAlignment.Right;
                                break;
                            case "Byte":
                            case "SByte":
                            case "Int16":
                            case "Int32":
                            case "Int64":
                            case "UInt16":
                            case "UInt32":
                            case "UInt64":
                                field.KeyPress += TextFieldNumber_KeyPress;
                                ((MaskedTextBox)field).TextAlign = HorizontalAlignment.Right;
                                break;
                            case "DateTime":
                                // Text longer than the mask is cut to 10 characters before the
                                // "00/00/0000" mask is applied. A real DateTime value then
                                // replaces it in the short date format, except in range mode.
                                if (field.Text.Length > 10)
                                {
                                    field.Text = field.Text.Substring(0, 10);
                                }
                                ((MaskedTextBox)field).Mask = "00/00/0000";
                                field.Leave += TextFieldDateTime_Leave;
                                if (stiVariable.ValueObject != null && typeVariation != TypeVariationRange)
                                {
                                    field.Text = ((DateTime)stiVariable.ValueObject).ToShortDateString();
                                }
                                break;

                            case "TimeSpan":
                                // Works like the date case, with an 8-character "00:00:00" mask.
                                // Non-range values are formatted as hh:mm:ss.
                                if (field.Text.Length > 8)
                                {
                                    field.Text = field.Text.Substring(0, 8);
                                }
                                ((MaskedTextBox)field).Mask = "00:00:00";
                                field.Leave += TextFieldTimeSpan_Leave;
                                if (stiVariable.ValueObject != null && typeVariation != TypeVariationRange)
                                {
                                    field.Text = ((TimeSpan)stiVariable.ValueObject).ToString(@"hh\:mm\:ss");
                                }
                                break;
                        }

                        // Rejects a typed character once the text reaches the type's maximum
                        // length, unless it is a control key or replaces a selection. For example,
                        // an Int32 field stops at 8 digits.
                        field.KeyPress += (sender, e) =>
                        {
                            var mb = (MaskedTextBox)sender;
                            e.Handled = e.Handled || (mb.Text.Length >= GetFieldMaxLength(filterType) && !Char.IsControl(e.KeyChar) && mb.SelectionLength == 0);
                        };
                        // Handles pasted text, which bypasses KeyPress: text at or over the limit
                        // is cut back to the limit and the caret position is restored.
                        field.TextChanged += (sender, e) =>
                        {
                            var maxLength = GetFieldMaxLength(filterType);
                            var mb = (MaskedTextBox)sender;
                            var selectionStart = mb.SelectionStart;
                            if (mb.Text.Length >= maxLength)
                            {
                                mb.Text = mb.Text.Substring(0, maxLength);
                                mb.SelectionStart = selectionStart;
                            }
                        };

                        ((MaskedTextBox)field).PromptChar = ' ';

                        break;
                }
            }
            // Range halves are 110 wide and named "<name>_ini" or "<name>_fim". Single controls
            // are 242 wide and use the variable name. That name becomes the _variables key and the
            // SQL placeholder.
            if (typeVariation == TypeVariationRange)
            {
                field.TabIndex = NextTabIndex();
                field.Location = new Point(lblField.Right + 3, 3);
                field.Size = new Size(110, 20);
                field.Name = string.Format("{0}_{1}", stiVariable.Name, first ? "ini" : "fim");
            }
            else
            {
                field.Location = new Point(lblField.Right + 3, 3);
                field.Name = stiVariable.Name;
                field.Size = new Size(242, 20);
                field.TabIndex = NextTabIndex();
            }
            field.KeyDown += Esc_KeyDown;
            pnlField.Controls.Add(field);

            var matcher = new Regex(@"\/\*\s*SQL=(.*)\*\/", RegexOptions.Singleline);
            if (matcher.IsMatch(((StiExpression)stiVariable).Value) || (filterType == "Image"))
            {
                field.Text = string.Empty;

                var queryType = QueryType.SQL;
                var query = string.Empty;
                if (filterType == "Image")
                {
                    queryType = QueryType.Image;
                }
                else
                {
                    queryType = QueryType.SQL;
                    query = matcher.Match(((StiExpression)stiVariable).Value).Groups[1].Value;
                }

                var btnField = new Button();
                // The field narrows by 30 pixels to make room for the 24-pixel button, which sits
                // 3 pixels to its right.
                field.Width -= 30;
                btnField.Anchor = (AnchorStyles.Top | AnchorStyles.Left);
                btnField.Size = new Size(24, field.Height);
                btnField.Location = new Point(field.Location.X + field.Width + 3, field.Top);
                btnField.Name = string.Format("btn{0}", stiVariable.Name);
                btnField.TabIndex = NextTabIndex();
                btnField.Text = string.Empty;
                btnField.Image = Torravo.DevReport.Manager.Properties.Resources.Lookup;
                btnField.TextAlign = ContentAlignment.MiddleCenter;
                // The button is left out of tab order. F2 in the field opens the same lookup from
                // the keyboard.
                btnField.TabStop = false;
                btnField.KeyDown += Esc_KeyDown;
                pnlField.Controls.Add(btnField);

                field.KeyDown += (sender, e) =>
                {
                    if (e.KeyCode == Keys.F2)
                    {
                        QueryButtonClick(field, stiVariable.Alias, queryType, query);
                    }
                };

                btnField.Click += (sender, e) => QueryButtonClick(field, stiVariable.Alias, queryType, query);
            }

            var filter = new Filter
            {
                Variable = stiVariable,
                Name = field.Name,
                TypeVariation = typeVariation,
                Type = filterType,
                Field = field,
                First = first,
                Mandatory = stiVariable.Category.ToUpper() != "OPCIONAL"
            };
            // Add throws on a duplicate key, so two variables that produce the same control name
            // stop the constructor.
            _variables.Add(field.Name, filter);

            // A lower-bound range control immediately adds its upper-bound partner into the same
            // panel. In RunReport this places the partner right after it.
            if ((typeVariation == TypeVariationRange) && first)
            {
                AddField(stiVariable, pnlField, filter);
            }
        }

        /// <summary>
        /// Character limits per base type, used by the KeyPress and TextChanged guards. Any type
        /// not listed gets 32767, which in effect means no limit.
        /// </summary>
        private int GetFieldMaxLength(string t)
        {
            switch (t)
            {
                case "Char": return 1;
                case "Byte":
                case "SByte": return 2;
                case "Int16":
                case "UInt16": return 4;
                case "Int32":
                case "TimeSpan": return 8;
                case "UInt32": return 9;
                case "DateTime": return 10;
                case "Int64": return 18;
                case "UInt64": return 19;
                case "Decimal": return 28;
                case "Single":
                case "Float": return 38;
                default: return 32767;
            }
        }

        /// <summary>
        /// Turns range text into a native value for the range constructor. Type names not listed
        /// are returned as the original string.
        /// </summary>
        private object ParseFromTypeName(string typeName, string s)
        {
            switch (typeName)
            {
                case "Byte": return Byte.Parse(s);
                case "Char": return Char.Parse(s);
                case "DateTime": return DateTime.Parse(s);
                case "Decimal": return Decimal.Parse(s);
                case "Double": return Double.Parse(s);
                case "Float": return Single.Parse(s);
                case "Int": return Int32.Parse(s);
                case "Long": return Int64.Parse(s);
                case "Short": return Int16.Parse(s);
                case "String": return s;
                case "TimeSpan": return TimeSpan.Parse(s);
                default: return s;
            }
        }

        /// <summary>
        /// Builds the range class name from Range's own namespace and assembly plus the suffix. For
        /// example, "Decimal" looks up "&lt;namespace&gt;.DecimalRange", called with (from, to).
        /// </summary>
        private object CreateInstanceFromRange(string name, object from, object to)
        {
            var t = typeof(Range);
            var n = string.Format("{0}.{1}{2}", t.Namespace, name, TypeVariationRange);
            return Activator.CreateInstance(t.Assembly.GetType(n), new[] { from, to });
        }

        private void NextFieldOnEnter_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter moves to the next control, like Tab.
            if (e.KeyData == Keys.Return)
            {
                SendKeys.Send("{TAB}");
            }
        }

        private void CheckBox_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter toggles the checkbox instead of moving focus.
            if (e.KeyData == Keys.Return)
            {
                var cb = (CheckBox)sender;
                cb.Checked = !cb.Checked;
            }
        }

        private void TextFieldNumber_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Only digits and control keys such as Backspace get through. Minus signs are rejected
            // too.
            e.Handled = !Char.IsDigit(e.KeyChar) && !Char.IsControl(e.KeyChar);
        }

        private void TextFieldDecimal_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Digits, control keys and both '.' and ',' are allowed, so either decimal separator
            // can be typed.
            e.Handled = !Char.IsDigit(e.KeyChar) && !Char.IsControl(e.KeyChar) && !".,".Contains(e.KeyChar.ToString());
        }

        /// <summary>
        /// Completes partly typed dates when the field loses focus, then checks the result. An
        /// all-zero entry becomes today. Only the day, as "15/  /", gets the current month and
        /// year. Day and month, as "15/03/", get the current year. A date that cannot be parsed, or
        /// whose year falls outside 1960 to the current year plus 500, is cleared and the field is
        /// refocused.
        /// </summary>
        private void TextFieldDateTime_Leave(object sender, EventArgs e)
        {
            var field = (MaskedTextBox)sender;
            var value = StringUtil.GetValueWithoutMask(field.Text);

            if (value.Length > 0)
            {
                var fixDate = field.Text;

                if (Convert.ToInt32(value) == 0)
                {
                    fixDate = DateTime.Now.ToShortDateString();
                }
                else if (Regex.IsMatch(fixDate, @"\d\d/\s\s/") && fixDate.Length == 6)
                {
                    fixDate = string.Format("{0}/{1}/{2}", fixDate.Substring(0, 2), DateTime.Now.Month.ToString("00"), DateTime.Now.Year);
                }
                else if (Regex.IsMatch(fixDate, @"\d\d/\d\d/") && fixDate.Length == 6)
                {
                    fixDate = string.Format("{0}/{1}", fixDate.Substring(0, 5), DateTime.Now.Year);
                }
                field.Text = fixDate;

                DateTime dtResult;
                if (!DateTime.TryParse(fixDate, CultureInfo.CurrentCulture, DateTimeStyles.None, out dtResult) ||
                    dtResult.Year < 1960 || dtResult.Year > DateTime.Now.Year + 500)
                {
                    MessageBoxUtil.Warning("Data inválida.");
                    field.Text = string.Empty;
                    TextFieldSetFocus(field);
                }
            }
        }

        /// <summary>
        /// Clears and refocuses the field when its non-blank text does not parse as a time in the
        /// current culture.
        /// </summary>
        private void TextFieldTimeSpan_Leave(object sender, EventArgs e)
        {
            var field = (MaskedTextBox)sender;
            TimeSpan tsResult;
            if ((StringUtil.GetValueWithoutMask(field.Text).Length > 0) && 
                !TimeSpan.TryParse(field.Text, CultureInfo.CurrentCulture, out tsResult))
            {
                MessageBoxUtil.Warning("Hora inválida.");
                field.Text = string.Empty;
                TextFieldSetFocus(field);
            }
        }

        /// <summary>
        /// Used both as the Enter handler and directly by the Leave checks, so e is optional.
        /// Selecting all text lets the next keystroke replace the old value.
        /// </summary>
        private void TextFieldSetFocus(object sender, EventArgs e = null)
        {
            var field = (MaskedTextBox)sender;
            field.Focus();
            field.SelectionStart = 0;
            field.SelectionLength = field.TextLength;
        }

        /// <summary>
        /// Fills textField from an image file picker or a SQL lookup. A confirmed choice moves
        /// focus on with Tab.
        /// </summary>
        private void QueryButtonClick(Control textField, string title, QueryType qt, string query)
        {
            switch (qt)
            {
                case QueryType.Image:
                    var openFile = new OpenFileDialog();
                    var initialDirectory = textField.Text;
                    // The picker opens in the folder of the current path when that file exists, or
                    // in the current text when that is a folder, and otherwise in My Pictures.
                    if (File.Exists(initialDirectory))
                    {
                        initialDirectory = Path.GetDirectoryName(initialDirectory) ?? string.Empty;
                    }
                    if (!Directory.Exists(initialDirectory))
                    {
                        initialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures);
                    }
                    openFile.InitialDirectory = initialDirectory;
                    openFile.Title = title;
                    if (openFile.ShowDialog(this) == DialogResult.OK)
                    {
                        textField.Text = openFile.FileName;
                        SendKeys.Send("{TAB}");
                    }
                    break;
                default:
                    try
                    {
                        // Each {controlName} in the query is replaced by that control's text, with
                        // single quotes doubled. For example, "{cd}" with text O'Neil becomes
                        // O''Neil. If a referenced field is blank, the lookup stops and focus
                        // moves to that field.
                        foreach (var key in _variables.Keys)
                        {
                            var ph = string.Format("{{{0}}}", key);
                            if (query.Contains(ph))
                            {
                                if (string.IsNullOrEmpty(_variables[key].Field.Text.Trim()))
                                {
                                    MessageBoxUtil.Warning("Para esta consulta é necessário o preenchimento do campo \"{0}.\"", _variables[key].Variable.Alias);
                                    _variables[key].Field.Focus();
                                    return;
                                }
                                query = query.Replace(ph, _variables[key].Field.Text.Replace("'", "''"));
                            }
                        }
                        using (var wndQuery = new QueryWindow(query, title, this))
                        {
                            wndQuery.ShowDialog(this);
                            // A cancelled lookup keeps the old text and sends focus back to the
                            // field.
                            if (wndQuery.Selected)
                            {
                                textField.Text = wndQuery.SelectedValue.ToString();
                                SendKeys.Send("{TAB}");
                            }
                            else
                            {
                                textField.Focus();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        MessageBoxUtil.Error("Erro ao efetuar a consulta.", ex);
                    }
                    break;
            }
        }

        /// <summary>
        /// Pre-increment, so the first index handed out is 1.
        /// </summary>
        private int NextTabIndex()
        {
            return ++_tabIndex;
        }

        /// <summary>
        /// Attached to every field, lookup button and both buttons, so Escape closes the dialog
        /// from anywhere.
        /// </summary>
        private void Esc_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
            {
                Close();
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Designer layout: the Run and Cancel buttons anchored bottom-right, the scrolling panel
        /// that AddField fills, and the message label shown when there are no visible rows.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnRun = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.flpFields = new System.Windows.Forms.FlowLayoutPanel();
            this.lblNoFilters = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // btnRun
            // 
            this.btnRun.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnRun.Location = new System.Drawing.Point(534, 198);
            this.btnRun.Name = "btnRun";
            this.btnRun.Size = new System.Drawing.Size(106, 26);
            this.btnRun.TabIndex = 1;
            this.btnRun.Text = "&Gerar";
            this.btnRun.UseVisualStyleBackColor = true;
            this.btnRun.Click += new System.EventHandler(this.btnRun_Click);
            this.btnRun.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Esc_KeyDown);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.Location = new System.Drawing.Point(646, 198);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(106, 26);
            this.btnCancel.TabIndex = 2;
            this.btnCancel.Text = "&Fechar";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            this.btnCancel.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Esc_KeyDown);
            // 
            // flpFields
            // 
            this.flpFields.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.flpFields.AutoScroll = true;
            this.flpFields.Location = new System.Drawing.Point(12, 12);
            this.flpFields.Name = "flpFields";
            this.flpFields.Size = new System.Drawing.Size(746, 180);
            this.flpFields.TabIndex = 3;
            // 
            // lblNoFilters
            // 
            this.lblNoFilters.AutoSize = true;
            this.lblNoFilters.Location = new System.Drawing.Point(111, 92);
            this.lblNoFilters.Name = "lblNoFilters";
            this.lblNoFilters.Size = new System.Drawing.Size(199, 13);
            this.lblNoFilters.TabIndex = 0;
            this.lblNoFilters.Text = "O relatório selecionado não possui filtros.";
            // 
            // FilterWindow
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.ClientSize = new System.Drawing.Size(770, 243);
            this.Controls.Add(this.lblNoFilters);
            this.Controls.Add(this.flpFields);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnRun);
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(435, 270);
            this.Name = "FilterWindow";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Filtros";
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
