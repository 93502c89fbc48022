// Stand-in for the SoftwareFX ChartFX chart control (not available from any registry): the enums, titles, axes and settings objects the project sets on a Chart (the control itself is in Chart.cs).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace SoftwareFX.ChartFX
{
    /// <summary>
    /// Only three chart types are defined here, while the ChartFX Gallery enumeration also offers
    /// others such as Pie and Scatter.
    /// </summary>
    public enum Gallery { Lines = 1, Bar = 2, Area = 3 }

    /// <summary>How a data source column is used: Value columns are series, String/Label/Text/Date columns label the points, Number/XValue columns place them; a negative value leaves the column out.</summary>
    public enum DataType { Value = 0, String = 1, Label = 1, Text = 1, Date = 2, Number = 3, XValue = 3, Numeric = 3, Float = 3 }

    public enum AxisFormat { General = 0, Number = 1, Date = 5 }

    public enum ChartGrid { Horz = 1, Horizontal = 1 }

    public enum Stacked { Normal = 1 }

    public enum Docked { Bottom }

    public enum CommandStyle { PictureOnly }

    public class Title
    {
        public string Text { get; set; }
        public override string ToString() { return Text ?? ""; }
    }

    public class TitleDockable : Title { }

    public class TitleCollection : IEnumerable
    {
        private readonly List<TitleDockable> _titles = new List<TitleDockable>();
        private readonly Control _owner;
        internal TitleCollection(Control owner) { _owner = owner; }

        public int Count { get { return _titles.Count; } }

        /// <summary>Reading a title past the end adds empty titles up to it.</summary>
        public TitleDockable this[int index]
        {
            get
            {
                while (_titles.Count <= index) _titles.Add(new TitleDockable());
                _owner.Invalidate();
                return _titles[index];
            }
        }

        public void Add(TitleDockable title) { _titles.Add(title); _owner.Invalidate(); }
        public void AddRange(TitleDockable[] titles) { _titles.AddRange(titles); _owner.Invalidate(); }
        public void Clear() { _titles.Clear(); _owner.Invalidate(); }
        public IEnumerator GetEnumerator() { return _titles.GetEnumerator(); }
        internal IEnumerable<string> Texts { get { return _titles.Select(t => t.Text).Where(t => !string.IsNullOrEmpty(t)); } }
    }

    public class ValueFormat
    {
        public AxisFormat Format { get; set; }
        public int Decimals { get; set; } = -1;

        internal string Apply(object value)
        {
            if (value == null || value == DBNull.Value) return "";
            if (Format == AxisFormat.Number && value is IConvertible && !(value is string))
            {
                double d = Convert.ToDouble(value, CultureInfo.InvariantCulture);
                // Past 15 digits (a double's precision) a number is written in exponent form: written
                // out, its axis labels grew wider than the chart and left no room for the plot.
                if (Math.Abs(d) >= 1e15) return d.ToString("G3", CultureInfo.CurrentCulture);
                int dec = Decimals >= 0 ? Decimals : (d == Math.Floor(d) ? 0 : 2);
                return d.ToString("N" + dec, CultureInfo.CurrentCulture);
            }
            if (Format == AxisFormat.Date && value is DateTime) return ((DateTime)value).ToShortDateString();
            if (value is double || value is float || value is decimal)
            {
                double d = Convert.ToDouble(value, CultureInfo.InvariantCulture);
                return Decimals >= 0 ? d.ToString("F" + Decimals, CultureInfo.CurrentCulture) : d.ToString("G6", CultureInfo.CurrentCulture);
            }
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }
    }

    public class Axis
    {
        public Title Title { get; } = new Title();
        public ValueFormat LabelsFormat { get; } = new ValueFormat();
        public int LabelAngle { get; set; }
    }

    /// <summary>The DataType of each data source column, by column index.</summary>
    public class DataTypeCollection
    {
        internal readonly Dictionary<int, DataType> Types = new Dictionary<int, DataType>();
        private readonly Control _owner;
        internal DataTypeCollection(Control owner) { _owner = owner; }

        public DataType this[int index]
        {
            get { DataType t; return Types.TryGetValue(index, out t) ? t : DataType.Value; }
            set { Types[index] = value; _owner.Invalidate(); }
        }
    }

    public class DataSourceSettings
    {
        internal DataSourceSettings(DataTypeCollection types) { DataType = types; }
        public DataTypeCollection DataType { get; }
    }

    public class Printer
    {
        public PrintDocument Document { get; } = new PrintDocument();
    }

    public class DataEditorObject
    {
        private readonly Chart _chart;
        private int _height = 150;
        internal DataEditorObject(Chart chart) { _chart = chart; }
        public Docked Docked { get; set; }
        public int Height { get { return _height; } set { _height = value; _chart.LayoutParts(); } }
    }

    public class IntList
    {
        internal readonly List<int> Items = new List<int>();
        private readonly Action _changed;
        internal IntList(Action changed) { _changed = changed; }

        public int this[int index]
        {
            get { return index < Items.Count ? Items[index] : 0; }
            set { while (Items.Count <= index) Items.Add(0); Items[index] = value; _changed(); }
        }

        internal void Insert(int position, int count)
        {
            while (Items.Count < position) Items.Add(0);
            Items.InsertRange(position, Enumerable.Repeat(0, count));
            _changed();
        }
    }

    public class Command
    {
        private readonly Action _changed;
        private string _text;
        private CommandStyle? _style;
        private int _picture = -1;
        internal readonly int ID;
        internal Command(int id, Action changed) { ID = id; _changed = changed; SubCommandID = new IntList(changed); }

        public string Text { get { return _text; } set { _text = value; _changed(); } }
        public CommandStyle Style { get { return _style ?? default(CommandStyle); } set { _style = value; _changed(); } }
        public int Picture { get { return _picture; } set { _picture = value; _changed(); } }
        public IntList SubCommandID { get; }
        internal bool PictureOnly { get { return _style == CommandStyle.PictureOnly; } }

        public void RemoveSubCommand(int index) { if (index < SubCommandID.Items.Count) SubCommandID.Items.RemoveAt(index); _changed(); }
        public void InsertSubCommands(int position, int count) { SubCommandID.Insert(position, count); }
    }

    public class CommandCollection
    {
        private readonly Dictionary<int, Command> _commands = new Dictionary<int, Command>();
        internal readonly List<Image> Pictures = new List<Image>();
        private readonly Action _changed;
        internal CommandCollection(Action changed) { _changed = changed; }

        public Command this[int id]
        {
            get
            {
                Command c;
                if (!_commands.TryGetValue(id, out c)) _commands[id] = c = new Command(id, _changed);
                return c;
            }
        }

        public int AddPicture(Bitmap picture) { Pictures.Add(picture); return Pictures.Count - 1; }
        public void AddCommand(int id) { var c = this[id]; _changed(); }
    }

    public class ToolBarObject
    {
        private readonly IntList _ids;
        internal ToolBarObject(Action changed) { _ids = new IntList(changed); }
        public int this[int index] { get { return _ids[index]; } set { _ids[index] = value; } }
        public void InsertAt(int position, int count) { _ids.Insert(position, count); }
        internal IEnumerable<int> IDs { get { return _ids.Items.Where(i => i != 0); } }
    }
}

namespace SoftwareFX.ChartFX.Borders
{
    public enum ImageBorderType { Metal, MapLeaf }

    public class ImageBorder
    {
        public ImageBorder() { }
        public ImageBorder(ImageBorderType type) { Type = type; }
        public ImageBorderType Type { get; set; }
        public Color Color { get; set; }
    }
}
