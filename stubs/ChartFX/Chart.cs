// Stand-in for the SoftwareFX ChartFX chart control (not available from any registry): the Chart control, drawing lines, bars or areas from a DataTable/DataView.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Linq;
using System.Windows.Forms;

namespace SoftwareFX.ChartFX
{
    public class Chart : UserControl
    {
        private const int DataGridCommand = 29455;
        private static readonly Color[] Colors =
        {
            Color.RoyalBlue, Color.OrangeRed, Color.SeaGreen, Color.Goldenrod, Color.MediumOrchid,
            Color.Teal, Color.Sienna, Color.SlateGray, Color.Crimson, Color.OliveDrab, Color.SteelBlue, Color.Peru
        };

        private readonly Plot _plot;
        private readonly ToolStrip _toolStrip = new ToolStrip { Dock = DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden, Visible = false };
        private readonly DataGridView _editor = new DataGridView
        {
            Dock = DockStyle.Bottom, Visible = false, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
            RowHeadersVisible = false, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        };
        private Gallery _gallery = Gallery.Lines;
        private Stacked _stacked;
        private ChartGrid _grid;
        private object _dataSource;
        private bool _dataEditor, _toolBar;
        private int _bottomGap;

        public Chart()
        {
            _plot = new Plot(this) { Dock = DockStyle.Fill };
            Titles = new TitleCollection(this);
            DataType = new DataTypeCollection(this);
            DataSourceSettings = new DataSourceSettings(DataType);
            DataEditorObj = new DataEditorObject(this);
            Commands = new CommandCollection(RefreshToolBar);
            ToolBarObj = new ToolBarObject(RefreshToolBar);
            ToolBarObj[0] = DataGridCommand;
            Commands[DataGridCommand].Text = "Data";
            Printer.Document.PrintPage += (s, e) => Draw(e.Graphics, e.MarginBounds);
            Controls.Add(_plot);
            Controls.Add(_editor);
            Controls.Add(_toolStrip);
            Size = new Size(400, 300);
        }

        public Gallery Gallery { get { return _gallery; } set { _gallery = value; Invalidate(true); } }
        public Stacked Stacked { get { return _stacked; } set { _stacked = value; Invalidate(true); } }
        public ChartGrid Grid { get { return _grid; } set { _grid = value; Invalidate(true); } }
        public Axis AxisX { get; } = new Axis();
        public Axis AxisY { get; } = new Axis();
        public TitleCollection Titles { get; }
        public DataTypeCollection DataType { get; }
        public DataSourceSettings DataSourceSettings { get; }
        public Printer Printer { get; } = new Printer();
        public DataEditorObject DataEditorObj { get; }
        public CommandCollection Commands { get; }
        public ToolBarObject ToolBarObj { get; }
        public int NSeries { get; set; }
        public int NValues { get; set; }
        /// <summary>
        /// Stored only: drawing always takes series colours from the fixed Colors list, whereas
        /// setting a ChartFX palette changes the series colours.
        /// </summary>
        public string Palette { get; set; }
        /// <summary>
        /// Stored only, and drawing never reads it: with no DataSource set, this stub draws empty
        /// axes.
        /// </summary>
        public string DesignTimeData { get; set; }
        /// <summary>
        /// Stored only, and drawing never reads it: no border is drawn around the chart.
        /// </summary>
        public Borders.ImageBorder BorderObject { get; set; }
        public int BottomGap { get { return _bottomGap; } set { _bottomGap = value; Invalidate(true); } }

        public object DataSource
        {
            get { return _dataSource; }
            set
            {
                _dataSource = value;
                LayoutParts();
            }
        }

        public bool DataEditor { get { return _dataEditor; } set { _dataEditor = value; LayoutParts(); } }

        public bool ToolBar { get { return _toolBar; } set { _toolBar = value; _toolStrip.Visible = value; RefreshToolBar(); } }

        internal void LayoutParts()
        {
            _editor.Visible = _dataEditor;
            if (_dataEditor && _editor.DataSource != _dataSource) _editor.DataSource = _dataSource;
            SizeEditor();
            Invalidate(true);
        }

        private void SizeEditor() { _editor.Height = Math.Max(40, Math.Min(DataEditorObj.Height, Height - 60)); }

        protected override void OnResize(EventArgs e)
        {
            if (_editor != null) SizeEditor();
            base.OnResize(e);
        }

        private void RefreshToolBar()
        {
            if (!_toolBar) return;
            _toolStrip.Items.Clear();
            foreach (int id in ToolBarObj.IDs)
            {
                var cmd = Commands[id];
                var picture = cmd.Picture >= 0 && cmd.Picture < Commands.Pictures.Count ? Commands.Pictures[cmd.Picture] : null;
                ToolStripItem item;
                if (cmd.SubCommandID.Items.Any(i => i != 0))
                {
                    var dd = new ToolStripDropDownButton();
                    foreach (int sub in cmd.SubCommandID.Items.Where(i => i != 0)) dd.DropDownItems.Add(CommandItem(Commands[sub], null));
                    item = dd;
                }
                else item = CommandItem(cmd, picture);
                item.Text = cmd.Text ?? id.ToString();
                item.Image = picture;
                item.DisplayStyle = cmd.PictureOnly && picture != null ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.ImageAndText;
                _toolStrip.Items.Add(item);
            }
        }

        private ToolStripItem CommandItem(Command cmd, Image picture)
        {
            var item = new ToolStripButton(cmd.Text ?? cmd.ID.ToString(), picture);
            if (cmd.ID == DataGridCommand) item.Click += (s, e) => DataEditor = !DataEditor;
            return item;
        }

        private sealed class Plot : Control
        {
            private readonly Chart _chart;
            public Plot(Chart chart)
            {
                _chart = chart;
                SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint, true);
            }
            protected override void OnPaint(PaintEventArgs e) { _chart.Draw(e.Graphics, ClientRectangle); }
        }

        private static bool IsNumeric(Type t)
        {
            return t == typeof(double) || t == typeof(float) || t == typeof(decimal) || t == typeof(int) || t == typeof(short)
                || t == typeof(long) || t == typeof(byte) || t == typeof(uint) || t == typeof(ushort) || t == typeof(ulong) || t == typeof(sbyte);
        }

        private DataView SourceView()
        {
            var dt = _dataSource as DataTable;
            if (dt != null) return dt.DefaultView;
            var dv = _dataSource as DataView;
            if (dv != null) return dv;
            var ds = _dataSource as DataSet;
            return ds != null && ds.Tables.Count > 0 ? ds.Tables[0].DefaultView : null;
        }

        /// <summary>Draws titles, axes, grid, series and legend into the rectangle.</summary>
        internal void Draw(Graphics g, Rectangle bounds)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            g.FillRectangle(Brushes.White, bounds);
            var font = Font;
            using (var bold = new Font(font.FontFamily, font.Size + 2, FontStyle.Bold))
            {
                int top = bounds.Top + 4;
                bool first = true;
                foreach (var t in Titles.Texts)
                {
                    var f = first ? bold : font;
                    var size = g.MeasureString(t, f, bounds.Width);
                    g.DrawString(t, f, Brushes.Black, new RectangleF(bounds.Left, top, bounds.Width, size.Height), new StringFormat { Alignment = StringAlignment.Center });
                    top += (int)size.Height + 2;
                    first = false;
                }
                DrawData(g, Rectangle.FromLTRB(bounds.Left, top + 4, bounds.Right, bounds.Bottom), font);
            }
        }

        private void DrawData(Graphics g, Rectangle area, Font font)
        {
            var view = SourceView();
            int xCol = -1;
            bool numericX = false;
            var series = new List<int>();
            if (view != null)
            {
                var cols = view.Table.Columns;
                for (int c = 0; c < cols.Count; c++)
                {
                    DataType t;
                    bool set = DataType.Types.TryGetValue(c, out t);
                    if (set && (int)t < 0) continue;
                    if (!set) t = IsNumeric(cols[c].DataType) ? ChartFX.DataType.Value : ChartFX.DataType.Label;
                    if (t == ChartFX.DataType.Value) { if (IsNumeric(cols[c].DataType)) series.Add(c); }
                    else if (xCol < 0) { xCol = c; numericX = t == ChartFX.DataType.Number && IsNumeric(cols[c].DataType); }
                }
            }
            var rows = view == null ? new List<DataRowView>() : view.Cast<DataRowView>().ToList();
            if (_gallery == Gallery.Bar) numericX = false;
            if (numericX) rows = rows.Where(r => r[xCol] != DBNull.Value).ToList();
            int n = rows.Count;
            bool stack = _stacked == Stacked.Normal;

            var values = series.Select(c => rows.Select(r => r[c] == DBNull.Value ? (double?)null : Convert.ToDouble(r[c])).Select(d => d.HasValue && (double.IsNaN(d.Value) || double.IsInfinity(d.Value)) ? null : d).ToArray()).ToList();
            var xs = rows.Select((r, i) => numericX ? Convert.ToDouble(r[xCol]) : i).ToArray();
            double yMin = 0, yMax = 0;
            for (int i = 0; i < n; i++)
            {
                double pos = 0, neg = 0;
                foreach (var v in values)
                {
                    double d = v[i] ?? 0;
                    if (stack) { if (d >= 0) pos += d; else neg += d; }
                    else { yMax = Math.Max(yMax, d); yMin = Math.Min(yMin, d); }
                }
                if (stack) { yMax = Math.Max(yMax, pos); yMin = Math.Min(yMin, neg); }
            }
            if (yMax <= yMin) yMax = yMin + 1;
            double step = NiceStep((yMax - yMin) / 6);
            yMax = Math.Ceiling(yMax / step) * step;
            yMin = Math.Floor(yMin / step) * step;

            var labels = rows.Select(r => xCol < 0 ? "" : AxisX.LabelsFormat.Apply(r[xCol])).ToArray();
            if (xCol < 0) for (int i = 0; i < n; i++) labels[i] = (i + 1).ToString();
            double xMin = n > 0 ? xs.Min() : 0, xMax = n > 0 ? xs.Max() : 1;
            if (xMax <= xMin) xMax = xMin + 1;

            bool vertical = AxisX.LabelAngle == 90 || AxisX.LabelAngle == 270;
            var yLabels = new List<string>();
            for (double y = yMin; y <= yMax + step / 2; y += step) yLabels.Add(AxisY.LabelsFormat.Apply(y));
            float yLabelWidth = yLabels.Count == 0 ? 0 : yLabels.Max(s => g.MeasureString(s, font).Width);
            float xLabelExtent = labels.Length == 0 ? font.Height : vertical ? labels.Max(s => g.MeasureString(s, font).Width) : font.Height;
            var names = series.Select(c => view.Table.Columns[c].ColumnName).ToList();
            float legendWidth = names.Count == 0 ? 0 : names.Max(s => g.MeasureString(s, font).Width) + 30;
            bool hasYTitle = !string.IsNullOrEmpty(AxisY.Title.Text), hasXTitle = !string.IsNullOrEmpty(AxisX.Title.Text);
            int gap = Math.Min(Math.Max(0, _bottomGap), area.Height / 3);
            var plot = Rectangle.FromLTRB(
                area.Left + (int)yLabelWidth + (hasYTitle ? font.Height + 10 : 6) + 4,
                area.Top + 6,
                area.Right - (int)legendWidth - 10,
                area.Bottom - (int)xLabelExtent - (hasXTitle ? font.Height + 10 : 6) - 6 - gap);
            if (plot.Width < 20 || plot.Height < 20) return;

            Func<double, float> py = y => (float)(plot.Bottom - (y - yMin) / (yMax - yMin) * plot.Height);
            float slot = n > 0 ? plot.Width / (float)n : plot.Width;
            Func<int, float> px = i => numericX
                ? (float)(plot.Left + (xs[i] - xMin) / (xMax - xMin) * plot.Width)
                : plot.Left + slot * (i + 0.5f);

            using (var gridPen = new Pen(Color.Gainsboro))
            using (var fmtRight = new StringFormat { Alignment = StringAlignment.Far, LineAlignment = StringAlignment.Center })
            {
                int k = 0;
                for (double y = yMin; y <= yMax + step / 2; y += step, k++)
                {
                    float yy = py(y);
                    if (_grid != 0) g.DrawLine(gridPen, plot.Left, yy, plot.Right, yy);
                    g.DrawString(yLabels[k], font, Brushes.Black, new RectangleF(area.Left, yy - font.Height, plot.Left - area.Left - 4, font.Height * 2), fmtRight);
                }
            }
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom);
            g.DrawLine(Pens.Black, plot.Left, py(Math.Max(yMin, 0)), plot.Right, py(Math.Max(yMin, 0)));

            float lastRight = float.MinValue;
            for (int i = 0; i < n; i++)
            {
                float x = px(i);
                var size = g.MeasureString(labels[i], font);
                if (vertical)
                {
                    if (x - font.Height / 2f < lastRight) continue;
                    var state = g.Save();
                    g.TranslateTransform(x + font.Height / 2f, plot.Bottom + 3);
                    g.RotateTransform(90);
                    g.DrawString(labels[i], font, Brushes.Black, 0, 0);
                    g.Restore(state);
                    lastRight = x + font.Height / 2f;
                }
                else
                {
                    if (x - size.Width / 2 < lastRight + 4) continue;
                    g.DrawString(labels[i], font, Brushes.Black, x - size.Width / 2, plot.Bottom + 3);
                    lastRight = x + size.Width / 2;
                }
            }

            var baseline = new double[n];
            var negBase = new double[n];
            for (int s = 0; s < values.Count; s++)
            {
                var color = Colors[s % Colors.Length];
                var v = values[s];
                if (_gallery == Gallery.Bar)
                {
                    using (var b = new SolidBrush(color))
                        for (int i = 0; i < n; i++)
                        {
                            if (v[i] == null) continue;
                            double d = v[i].Value, from = 0;
                            float width = slot * 0.7f, left = px(i) - width / 2;
                            if (stack) { from = d >= 0 ? baseline[i] : negBase[i]; if (d >= 0) baseline[i] += d; else negBase[i] += d; }
                            else { width /= values.Count; left += width * s; }
                            float y1 = py(from), y2 = py(from + d);
                            g.FillRectangle(b, left, Math.Min(y1, y2), Math.Max(1, width - 1), Math.Abs(y2 - y1));
                        }
                }
                else if (_gallery == Gallery.Area)
                {
                    var top = new List<PointF>();
                    var bottom = new List<PointF>();
                    for (int i = 0; i < n; i++)
                    {
                        double from = stack ? baseline[i] : 0, d = v[i] ?? 0;
                        if (stack) baseline[i] += d;
                        top.Add(new PointF(px(i), py(from + d)));
                        bottom.Insert(0, new PointF(px(i), py(from)));
                    }
                    if (n > 1)
                        using (var b = new SolidBrush(stack ? color : Color.FromArgb(150, color)))
                            g.FillPolygon(b, top.Concat(bottom).ToArray());
                }
                else
                {
                    using (var pen = new Pen(color, 2))
                    using (var b = new SolidBrush(color))
                    {
                        PointF? prev = null;
                        for (int i = 0; i < n; i++)
                        {
                            if (v[i] == null) { prev = null; continue; }
                            double y = v[i].Value;
                            if (stack) { baseline[i] += y; y = baseline[i]; }
                            var p = new PointF(px(i), py(y));
                            if (prev != null) g.DrawLine(pen, prev.Value, p);
                            if (n <= 60) g.FillEllipse(b, p.X - 2.5f, p.Y - 2.5f, 5, 5);
                            prev = p;
                        }
                    }
                }
            }

            float ly = plot.Top;
            for (int s = 0; s < names.Count; s++)
            {
                using (var b = new SolidBrush(Colors[s % Colors.Length])) g.FillRectangle(b, plot.Right + 12, ly + 3, 10, 10);
                g.DrawString(names[s], font, Brushes.Black, plot.Right + 26, ly);
                ly += font.Height + 4;
            }
            if (hasXTitle)
            {
                var size = g.MeasureString(AxisX.Title.Text, font);
                g.DrawString(AxisX.Title.Text, font, Brushes.Black, plot.Left + (plot.Width - size.Width) / 2, plot.Bottom + xLabelExtent + 8);
            }
            if (hasYTitle)
            {
                var size = g.MeasureString(AxisY.Title.Text, font);
                var state = g.Save();
                g.TranslateTransform(area.Left + 2, plot.Top + (plot.Height + size.Width) / 2);
                g.RotateTransform(-90);
                g.DrawString(AxisY.Title.Text, font, Brushes.Black, 0, 0);
                g.Restore(state);
            }
        }

        private static double NiceStep(double raw)
        {
            if (raw <= 0 || double.IsNaN(raw) || double.IsInfinity(raw)) return 1;
            double mag = Math.Pow(10, Math.Floor(Math.Log10(raw)));
            double f = raw / mag;
            return (f <= 1 ? 1 : f <= 2 ? 2 : f <= 5 ? 5 : 10) * mag;
        }
    }
}
