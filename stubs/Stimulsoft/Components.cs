// Stand-in for Stimulsoft.Report.Components (Stimulsoft Reports.Net is not served): pages, bands and texts of a report definition.
using System.Collections.Generic;
using System.Drawing;
using Stimulsoft.Base.Drawing;

namespace Stimulsoft.Report.Components
{
    public enum StiSystemTextType { None, Expression, DataColumn, SystemVariables, Totals }

    public class StiExpression
    {
        public StiExpression()
        {
            Value = string.Empty;
        }

        public virtual string Value { get; set; }
    }

    public class StiMargins
    {
        public StiMargins(double left, double right, double top, double bottom)
        {
            Left = left; Right = right; Top = top; Bottom = bottom;
        }

        public double Left { get; set; }
        public double Right { get; set; }
        public double Top { get; set; }
        public double Bottom { get; set; }
    }

    public class StiComponentsCollection : List<StiComponent>
    {
    }

    public class StiPagesCollection : List<StiPage>
    {
    }

    /// <summary>
    /// Any component of the definition; Kind is its Stimulsoft type name ("DataBand", "HeaderBand", "Text", ...).
    /// </summary>
    public class StiComponent
    {
        public StiComponent() : this("Component") { }

        internal StiComponent(string kind)
        {
            Kind = kind;
            Enabled = true;
            Components = new StiComponentsCollection();
        }

        internal string Kind { get; set; }
        internal string DataSourceName { get; set; }
        public string Name { get; set; }
        public bool Enabled { get; set; }
        public RectangleD ClientRectangle { get; set; }
        public virtual double Width { get { return ClientRectangle.Width; } set { var r = ClientRectangle; r.Width = value; ClientRectangle = r; } }
        public virtual double Height { get { return ClientRectangle.Height; } set { var r = ClientRectangle; r.Height = value; ClientRectangle = r; } }
        public StiPage Page { get; set; }
        public StiComponent Parent { get; set; }
        public StiBorder Border { get; set; }
        public StiBrush Brush { get; set; }
        public StiComponentsCollection Components { get; private set; }
    }

    public class StiPage : StiComponent
    {
        public StiPage() : base("Page")
        {
            Name = "Page1";
            PageWidth = 21;
            PageHeight = 29.7;
            Margins = new StiMargins(1, 1, 1, 1);
        }

        public double PageWidth { get; set; }
        public double PageHeight { get; set; }
        public StiMargins Margins { get; set; }

        /// <summary>Printable width and height: the paper less the margins.</summary>
        public override double Width { get { return PageWidth - Margins.Left - Margins.Right; } set { PageWidth = value + Margins.Left + Margins.Right; } }
        public override double Height { get { return PageHeight - Margins.Top - Margins.Bottom; } set { PageHeight = value + Margins.Top + Margins.Bottom; } }
    }

    public class StiPageFooterBand : StiComponent
    {
        public StiPageFooterBand() : this(new RectangleD(0, 0, 0, 0)) { }

        public StiPageFooterBand(RectangleD rect) : base("PageFooterBand")
        {
            ClientRectangle = rect;
        }
    }

    public class StiText : StiComponent
    {
        public StiText() : base("Text")
        {
            Text = new StiExpression();
            Font = new Font("Arial", 8);
            TextBrush = new StiSolidBrush(Color.Black);
            Type = StiSystemTextType.Expression;
        }

        public StiExpression Text { get; set; }
        public Font Font { get; set; }
        /// <summary>
        /// Margins and TextOptions stay null until they are set in this stub, whereas Stimulsoft's
        /// StiText starts with zero margins and default text options.
        /// </summary>
        public StiMargins Margins { get; set; }
        public StiBrush TextBrush { get; set; }
        public StiTextOptions TextOptions { get; set; }
        public StiSystemTextType Type { get; set; }
        internal string HorAlignment { get; set; }
    }
}
