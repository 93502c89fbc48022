/*
 * A WinForms user control that lets the user split the number line into consecutive ranges by
 * editing an expression such as "x0 < 5 <= x1". The expression is kept as space-separated tokens
 * in Expression, and RenderExpression shows each token as a clickable label between fixed "-∞ <"
 * and "< ∞" ends. Clicking a token swaps the label row for a text box that ValidateExpression
 * checks on every keystroke. Enter, a panel click or loss of focus commits a valid edit: the
 * normalised expression is stored and redrawn, and ExpressionChangedEvent is raised with the
 * ranges from BuildRanges. Escape drops the edit and redraws the stored expression.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Windows.Forms;

namespace InventoryGroupTools
{
    public partial class RangePartition : UserControl
    {
        /// <summary>
        /// One interval of the partition; the defaults, minus to plus infinity with both ends
        /// excluded, are what BuildRanges leaves at the outer ends.
        /// </summary>
        public class Range
        {
            public double LowerBound = double.NegativeInfinity;
            public double UpperBound = double.PositiveInfinity;
            public bool LowerBoundIncluded;
            public bool UpperBoundIncluded;

            /// <summary>
            /// Display text for the lower end: "-∞" for an unbounded range, otherwise the number in
            /// the current culture's format.
            /// </summary>
            public string LowerBoundString
            {
                get
                {
                    if (LowerBound == double.NegativeInfinity)
                        return "-" + Infinity;
                    else
                        return LowerBound.ToString();
                }
            }
            /// <summary>
            /// Display text for the upper end, shown as "∞" when unbounded.
            /// </summary>
            public string UpperBoundString
            {
                get
                {
                    if (UpperBound == double.PositiveInfinity)
                        return Infinity;
                    else
                        return UpperBound.ToString();
                }
            }

            /// <summary>
            /// Comparison symbol printed left of the variable; it is "&lt;=" when the lower bound
            /// belongs to the range.
            /// </summary>
            public string LowerBoundOperator
            {
                get
                {
                    if (LowerBoundIncluded)
                        return "<=";
                    else
                        return "<";
                }
            }
            public string UpperBoundOperator
            {
                get
                {
                    if (UpperBoundIncluded)
                        return "<=";
                    else
                        return "<";
                }
            }

            /// <summary>
            /// Debug form listing the four fields in order, e.g. "5, True, 10, False" for a range
            /// from 5 included to 10 excluded.
            /// </summary>
            public override string ToString()
            {
                return LowerBound + ", " + LowerBoundIncluded + ", " + UpperBound + ", " + UpperBoundIncluded;
            }

            /// <summary>
            /// Tests Value against both ends, rejecting it at a bound unless that end is included.
            /// With lower 5 included and upper 10 excluded, 5 passes, 10 fails the upper check and
            /// 4.9 fails the lower. Because the default infinite bounds are excluded, an infinite
            /// Value falls outside them.
            /// </summary>
            public bool EvaluateRange(double Value)
            {
                if (LowerBoundIncluded)
                {
                    if (Value < LowerBound)
                        return false;
                }
                else
                {
                    if (Value <= LowerBound)
                        return false;
                }
                if (UpperBoundIncluded)
                {
                    if (Value > UpperBound)
                        return false;
                }
                else
                {
                    if (Value >= UpperBound)
                        return false;
                }
                return true;
            }
        }
        /// <summary>
        /// Fixed end labels drawn around every rendered expression, so "x0 &lt; 5 &lt;= x1"
        /// displays as "-∞ &lt; x0 &lt; 5 &lt;= x1 &lt; ∞".
        /// </summary>
        private const string Infinity = "∞";
        private const string LessThanPositiveInfinity = "< "+Infinity;
        private const string GreaterThanNegativeInfinity = "-"+Infinity+" <";

        /// <summary>
        /// Carries the committed partition, ordered from lowest to highest, with one more range
        /// than there are numbers in the expression.
        /// </summary>
        public class ExpressionChangedEventArgs : EventArgs
        {
            public List<Range> Ranges;
            public ExpressionChangedEventArgs(List<Range> Ranges)
            {
                this.Ranges = Ranges;
            }
        }
        public delegate void ExpressionChangedEventHandler(object sender, ExpressionChangedEventArgs e);
        public event ExpressionChangedEventHandler ExpressionChangedEvent;
        /// <summary>
        /// Shared by every token label and the input box.
        /// </summary>
        private Font font = new Font("Times New Roman", 12);
        List<TextBox> Pivots = new List<TextBox>();
        List<Button> Partitions = new List<Button>();
        /// <summary>
        /// Prefix for the numbered variables, giving x0, x1 and so on by default.
        /// </summary>
        private string variableName = "x";
        /// <summary>
        /// Committed expression as space-separated tokens, alternating a variable or number with an
        /// operator, e.g. "x0 &lt; 5 &lt;= x1 ".
        /// </summary>
        private string Expression
        {
            get;
            set;
        }
        Dictionary<Label, int> LabelToExpressionIndex=new Dictionary<Label,int>();
        /// <summary>
        /// One text box and one error label are reused for every editing session; Operand_Click
        /// adds them to the panel and the next Clear removes them.
        /// </summary>
        private TextBox inputBox = new TextBox();
        private Label ErrorLabel = new Label();
        private static void DoNothing(object o, EventArgs args) { }
        public RangePartition()
        {
            InitializeComponent();
            // A handler of the control's own keeps ExpressionChangedEvent non-null, so
            // panelRanges_Click can raise it without a null check.
            ExpressionChangedEvent += new ExpressionChangedEventHandler(DoNothing);
            
            // Starts with one variable and no numbers, which BuildRanges turns into a single
            // unbounded range.
            Expression = " " + VariableName + "0 ";
            RenderExpression();
        }
        public RangePartition(string VariableName)
        {
            InitializeComponent();
            ExpressionChangedEvent += new ExpressionChangedEventHandler(DoNothing);
            
            // Setting the property already resets and renders the expression under the given name.
            this.VariableName = VariableName;
            Expression = " " + VariableName + "0 ";
            RenderExpression();
        }
        /// <summary>
        /// Renaming discards the current partition: the expression goes back to a single variable
        /// and is redrawn, and no ExpressionChangedEvent is raised.
        /// </summary>
        public string VariableName
        {
            get
            {
                return variableName;
            }
            set
            {
                variableName = value;
                Expression = " " + value + "0 ";
                RenderExpression();
            }
        }

        /// <summary>
        /// Empties the panel and resets the layout position so the next AddControl starts at the
        /// left edge; handlers are detached from the removed labels first, and the label-to-index
        /// map is emptied with them.
        /// </summary>
        private void Clear()
        {
            foreach (Control c in panelRanges.Controls)
            {
                c.Click -= Operand_Click;
            }
            LabelToExpressionIndex.Clear();
            panelRanges.Controls.Clear();
            point = new Point(0, 0);
        }
        /// <summary>
        /// Draws the stored expression as a row of labels. The state flips after each token, so
        /// even-position tokens (variables and numbers) are shown as they are and odd-position ones
        /// are treated as operators.
        /// </summary>
        private void RenderExpression()
        {
            RangePartitionState state = RangePartitionState.Operand;
            Clear();
            string[] Parts = Expression.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);

            AddControl(new Label(), GreaterThanNegativeInfinity);

            //each operand and operator in Parts is its own control, clicking on which allows to edit the expression

            int index = 0;
            foreach (string Part in Parts)
            {
                switch (state)
                {
                    // Variables and numbers share this branch and are both shown verbatim.
                    case RangePartitionState.Operand:
                    case RangePartitionState.Variable:
                        state = RangePartitionState.Operator;
                        Label OperandLabel = new Label();
                        OperandLabel.Font = font;
                        LabelToExpressionIndex.Add(OperandLabel, index++);
                        // Any token label opens the editor; the two end labels do not.
                        OperandLabel.Click += new EventHandler(Operand_Click);
                        AddControl(OperandLabel, Part);
                        break;
                    case RangePartitionState.Operator:
                        state = RangePartitionState.Operand;
                        Label OperatorLabel = new Label();
                        OperatorLabel.Font = font;
                        LabelToExpressionIndex.Add(OperatorLabel, index++);
                        OperatorLabel.Click += new EventHandler(Operand_Click);

                        // Only the two valid operators get a control; any other token here takes
                        // an index but is not shown.
                        if (Part == "<")
                            AddControl(OperatorLabel, "<");
                        else if (Part == "<=")
                            AddControl(OperatorLabel, "<=");

                        break;
                }
            }

            AddControl(new Label(), LessThanPositiveInfinity);
        }
        /// <summary>
        /// Turns the stored expression into ranges by stepping four tokens at a time: one variable
        /// plus its following operator, number and operator. Each number is the upper bound of one
        /// range and the lower bound of the next, with inclusion flipped so the number falls in
        /// exactly one range. Example: "x0 &lt; 5 &lt;= x1" gives below 5 with 5 excluded, then 5
        /// and above with 5 included.
        /// </summary>
        private List<Range> BuildRanges()
        {
            List<Range> Ranges = new List<Range>();
            string[] Parts = Expression.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            // A lone variable means no split, so one range covers everything.
            if (Parts.Length == 1)
            {
                Ranges.Add(new Range());
                return Ranges;
            }
            for (int i = 0; i < Parts.Length; i += 4)
            {
                int RangeIndex = i / 4;
                Range r = new Range();
                if (RangeIndex > 0)
                {
                    r.LowerBound = Ranges[RangeIndex - 1].UpperBound;
                    // The operator after the number (Parts[i + 3]) is not read; validation has
                    // made it the opposite of the one before, which this negation reproduces.
                    r.LowerBoundIncluded = !Ranges[RangeIndex - 1].UpperBoundIncluded;
                }
                // False only at the last variable, which keeps an infinite upper bound.
                if (Parts.Length > i + 1)
                {
                    r.UpperBound = Convert.ToDouble(Parts[i + 2]);
                    // Parts[i + 1] is the operator between the variable and the number, so "x0 <=
                    // 5" puts 5 inside the first range.
                    r.UpperBoundIncluded = Parts[i + 1] == "<=";
                }
                Ranges.Add(r);
            }
            return Ranges;
        }
        /// <summary>
        /// Switches the panel from the label row to editing mode with the whole expression in the
        /// text box, whichever token was clicked.
        /// </summary>
        void Operand_Click(object sender, EventArgs e)
        {
            Clear();
            inputBox.Dock = DockStyle.Fill;
            panelRanges.Controls.Add(inputBox);

            ErrorLabel.Dock = DockStyle.Bottom;
            panelRanges.Controls.Add(ErrorLabel);

            // TextChanged is hooked after Text is assigned, so loading the expression does not run
            // validation.
            inputBox.Text = Expression;
            inputBox.Font = font;
            inputBox.KeyUp += new KeyEventHandler(inputBox_KeyUp);
            panelRanges.Click += new EventHandler(panelRanges_Click);
            inputBox.TextChanged += new EventHandler(inputBox_TextChanged);
            
            inputBox.Focus();
            inputBox.LostFocus += new EventHandler(inputBox_LostFocus);
        }

        /// <summary>
        /// Leaving the text box commits the edit as if the panel had been clicked.
        /// </summary>
        private void inputBox_LostFocus(object sender, EventArgs e)
        {
            panelRanges_Click(this, new EventArgs());
        }

        /// <summary>
        /// Validates on each keystroke only to show or clear the message; nothing is stored until a
        /// commit.
        /// </summary>
        private void inputBox_TextChanged(object sender, EventArgs e)
        {
            string NewExpression = "";
            if (ValidateExpression(inputBox.Text, out NewExpression))
            {
                ErrorLabel.Text = "";
            }
            else
            {
                ErrorLabel.Text = NewExpression;
            }
        }

        /// <summary>
        /// Commit path shared by panel clicks, Enter and loss of focus. A valid text is stored in
        /// normalised form, redrawn and reported; an invalid one leaves the editor open with the
        /// message shown and the stored expression unchanged.
        /// </summary>
        void panelRanges_Click(object sender, EventArgs e)
        {
            string NewExpression;
            if (ValidateExpression(inputBox.Text, out NewExpression))
            {
                // Expression must be set before BuildRanges, which reads it rather than the text
                // box.
                Expression = NewExpression;
                EndEditing();
                ExpressionChangedEvent(this, new ExpressionChangedEventArgs(BuildRanges()));
            }
            else
            {
                ErrorLabel.Text = NewExpression;
            }
        }
        /// <summary>
        /// Parses text of the form x0 op n1 op x1 op n2 op x2 and so on, ending on a variable.
        /// Variables must be numbered from 0 in order, numbers must strictly increase, and the two
        /// operators around each number must be one "&lt;" and one "&lt;=". On success Value is the
        /// tokens rejoined with single spaces; on failure it is the message for the first bad
        /// token.
        /// </summary>
        private bool ValidateExpression(string Expression, out string Value)
        {
            StringBuilder sb = new StringBuilder();
            RangePartitionState expected = RangePartitionState.Variable;
            // Starting as Operator means an empty input falls through to the ending error below.
            RangePartitionState lastState = RangePartitionState.Operator;

            // Pads operators so they split even when typed without spaces, then rejoins a split
            // "<=": "x0<=5" becomes "x0 < =5", then "x0 <  = 5", then "x0 <= 5".
            Expression = Expression.Replace("<", " < ");
            Expression = Expression.Replace("=", " = ");
            Expression = Expression.Replace(" <  = ", " <= ");

            string[] Parts = Expression.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            double ValueLow;
            // The lowest finite double, so the first number passes the ordering check unless it is
            // this value.
            double PreviousValueLow = double.MinValue;
            int PivotIndex = 0;
            string Operator = "";
            foreach (string s in Parts)
            {
                switch (expected)
                {
                    case RangePartitionState.Variable:
                        //if s is variable, that's good
                        if (s.StartsWith(VariableName) && s.Length>VariableName.Length)
                        {
                            int PivotNumber;
                            if (int.TryParse(s.Remove(0, variableName.Length), out PivotNumber))
                            {
                                if (PivotNumber == PivotIndex)
                                {
                                    lastState = expected;
                                    expected = RangePartitionState.Operator;
                                    PivotIndex++;
                                    sb.Append(s + " ");
                                    break; ;
                                }
                            }
                        }
                        
                        //if s is not a variable, that's bad
                        Value = "Error: Expected " + VariableName + PivotIndex;
                        return false;
                    case RangePartitionState.Operand:
                        if (!double.TryParse(s, out ValueLow))
                        {
                            Value = "Error: \"" + s + "\" is not a number";
                            return false;
                        }
                        // Numbers must strictly increase, so "x0 < 5 <= x1 < 5 <= x2" stops here
                        // at the second 5.
                        if (ValueLow <= PreviousValueLow)
                        {
                            Value = "Error: " + ValueLow + " is less than or equal to "+PreviousValueLow;
                            return false;
                        }
                        PreviousValueLow = ValueLow;
                        lastState = expected;
                        expected = RangePartitionState.Operator;
                        sb.Append(s + " ");
                        break;
                    case RangePartitionState.Operator:
                        //if s is not an operator, that's bad
                        if (s != "<" && s != "<=")
                        {
                            Value = "Error: Expected \"<\" or \"<=\"";
                            return false;
                        }
                        //if s is the same operator as last time, that's bad
                        if (Operator == "<" && s == "<")
                        {
                            Value = "Error: Expected \"<=\"";
                            return false;
                        }
                        if (Operator == "<=" && s == "<=")
                        {
                            Value = "Error: Expected \"<\"";
                            return false;
                        }
                        Operator = s;
                        //if there is an operand left over, expect a variable after the operator
                        if (lastState == RangePartitionState.Operand)
                        {
                            lastState = expected;
                            expected = RangePartitionState.Variable;
                            Operator = "";
                            //if there isn't an operand left over (that happens when we expect a variable,
                            //we have a variable that we'd like to wrap around) expect an operand after the operator
                        }
                        else if (lastState == RangePartitionState.Variable)
                        {
                            lastState = expected;
                            expected = RangePartitionState.Operand;
                        }
                        sb.Append(s + " ");
                        break;
                }
            }
            // Valid only if the last accepted token was a variable, which also rejects empty input
            // and text ending on an operator or a number.
            if (lastState == RangePartitionState.Variable)
            {

                Value = sb.ToString();
                return true;
            }
            else
            {
                Value = "Expression must end with " + VariableName + PivotIndex;
            }
            return false;

        }

        /// <summary>
        /// Enter commits like a panel click; Escape leaves editing without validating, so the
        /// stored expression is redrawn unchanged and no event is raised.
        /// </summary>
        void inputBox_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.KeyData == Keys.Return)
            {
                panelRanges_Click(this, new EventArgs());
            }
            else if (e.KeyData == Keys.Escape)
            {
                EndEditing();
            }
        }

        /// <summary>
        /// Unhooking the editor handlers lets the next Operand_Click add them again without
        /// doubling; RenderExpression clears the panel, which removes the text box and error label.
        /// </summary>
        private void EndEditing()
        {
            inputBox.KeyUp -= inputBox_KeyUp;
            panelRanges.Click -= panelRanges_Click;
            inputBox.LostFocus -= inputBox_LostFocus;
            inputBox.TextChanged -= inputBox_TextChanged;
            RenderExpression();
        }

        private void UpdateExpression(int ExpressionIndex, string Value)
        {
            string[] Parts = Expression.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            Parts[ExpressionIndex] = Value;
            StringBuilder sb = new StringBuilder();
            foreach (string partOfExpression in Parts)
            {
                sb.Append(partOfExpression + " ");
            }
            Expression = sb.ToString();
        }

        /// <summary>
        /// X position for the next AddControl; every control sits at y 0 in one row, and the
        /// panel's AutoScroll lets that row overflow.
        /// </summary>
        Point point;
        /// <summary>
        /// Appends a control to the right of the previous one and advances point by its width.
        /// </summary>
        private void AddControl(Control control, string Text)
        {
            // Auto-sizing lets each label's width follow its text, so the next control is placed
            // just after it.
            if (control is Label)
            {
                ((Label)control).AutoSize = true;
            }
            panelRanges.Controls.Add(control);
            control.Location = point;
            control.Text = Text;
            control.Font = font;
            point = new Point(point.X + control.Width, 0);
        }
    }
}
