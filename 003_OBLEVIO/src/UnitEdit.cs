/*
 * UnitEdit is a TextBox that holds a numeric Value with a unit label, a number of decimals and an
 * allowed range. When it does not have focus, SetText shows the value rounded and followed by the
 * unit text. OnEnter swaps in the bare rounded number and sets pEditing, which makes SetText do
 * nothing until OnValidated clears the flag and reformats. While editing, OnKeyPress filters
 * keystrokes and OnKeyUp parses the text into Value after every key. The Value setter raises
 * ValueChanged or InvalidValueDiscarded.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using OBLEVIO.Common;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace OBLEVIO
{
    [ToolboxItem(true)]
    [ToolboxBitmap("D:\\_Projekte\\LogControl\\Code\\Komponenten\\UnitEdit\\UnitEdit.ico")]
    [DefaultEvent("ValueChanged")]
    public class UnitEdit : TextBox
    {

        public delegate void ValueChangedEventHandler(object sender, EventArgs e);
        private ValueChangedEventHandler ValueChangedEvent;

        public event ValueChangedEventHandler ValueChanged
        {
            add
            {
                // Lock-free add: combine onto a snapshot and publish it with CompareExchange. If
                // another thread changed the field in between, the returned value differs from the
                // snapshot and the loop retries with the newer list.
                ValueChangedEventHandler ValueChangedEventHandler_Event = ValueChangedEvent;
                ValueChangedEventHandler ValueChangedEventHandler_InitialEvent;
                do
                {
                    ValueChangedEventHandler_InitialEvent = ValueChangedEventHandler_Event;
                    ValueChangedEventHandler ValueChangedEventHandler_NewEvent = (ValueChangedEventHandler)System.Delegate.Combine(ValueChangedEventHandler_InitialEvent, value);
                    ValueChangedEventHandler_Event = System.Threading.Interlocked.CompareExchange(ref ValueChangedEvent, ValueChangedEventHandler_NewEvent, ValueChangedEventHandler_InitialEvent);
                }
                while (!ReferenceEquals(ValueChangedEventHandler_Event, ValueChangedEventHandler_InitialEvent));
            }
            remove
            {
                // Same compare-and-swap retry loop as the add accessor, using Delegate.Remove.
                ValueChangedEventHandler ValueChangedEventHandler_Event = ValueChangedEvent;
                ValueChangedEventHandler ValueChangedEventHandler_InitialEvent;
                do
                {
                    ValueChangedEventHandler_InitialEvent = ValueChangedEventHandler_Event;
                    ValueChangedEventHandler ValueChangedEventHandler_NewEvent = (ValueChangedEventHandler)System.Delegate.Remove(ValueChangedEventHandler_InitialEvent, value);
                    ValueChangedEventHandler_Event = System.Threading.Interlocked.CompareExchange(ref ValueChangedEvent, ValueChangedEventHandler_NewEvent, ValueChangedEventHandler_InitialEvent);
                }
                while (!ReferenceEquals(ValueChangedEventHandler_Event, ValueChangedEventHandler_InitialEvent));
            }
        }

        public delegate void InvalidValueDiscardedEventHandler(object sender, EventArgs e);
        private InvalidValueDiscardedEventHandler InvalidValueDiscardedEvent;

        public event InvalidValueDiscardedEventHandler InvalidValueDiscarded
        {
            add
            {
                // Lock-free subscribe that retries until no concurrent change slipped in between
                // the read and the swap.
                InvalidValueDiscardedEventHandler InvalidValueDiscardedEventHandler_Event = InvalidValueDiscardedEvent;
                InvalidValueDiscardedEventHandler InvalidValueDiscardedEventHandler_InitialEvent;
                do
                {
                    InvalidValueDiscardedEventHandler_InitialEvent = InvalidValueDiscardedEventHandler_Event;
                    InvalidValueDiscardedEventHandler InvalidValueDiscardedEventHandler_NewEvent = (InvalidValueDiscardedEventHandler)System.Delegate.Combine(InvalidValueDiscardedEventHandler_InitialEvent, value);
                    InvalidValueDiscardedEventHandler_Event = System.Threading.Interlocked.CompareExchange(ref InvalidValueDiscardedEvent, InvalidValueDiscardedEventHandler_NewEvent, InvalidValueDiscardedEventHandler_InitialEvent);
                }
                while (!ReferenceEquals(InvalidValueDiscardedEventHandler_Event, InvalidValueDiscardedEventHandler_InitialEvent));
            }
            remove
            {
                // Lock-free unsubscribe, built like the add accessor above.
                InvalidValueDiscardedEventHandler InvalidValueDiscardedEventHandler_Event = InvalidValueDiscardedEvent;
                InvalidValueDiscardedEventHandler InvalidValueDiscardedEventHandler_InitialEvent;
                do
                {
                    InvalidValueDiscardedEventHandler_InitialEvent = InvalidValueDiscardedEventHandler_Event;
                    InvalidValueDiscardedEventHandler InvalidValueDiscardedEventHandler_NewEvent = (InvalidValueDiscardedEventHandler)System.Delegate.Remove(InvalidValueDiscardedEventHandler_InitialEvent, value);
                    InvalidValueDiscardedEventHandler_Event = System.Threading.Interlocked.CompareExchange(ref InvalidValueDiscardedEvent, InvalidValueDiscardedEventHandler_NewEvent, InvalidValueDiscardedEventHandler_InitialEvent);
                }
                while (!ReferenceEquals(InvalidValueDiscardedEventHandler_Event, InvalidValueDiscardedEventHandler_InitialEvent));
            }
        }

        /// <summary>
        /// Holds the first character of the current culture's currency decimal separator, captured
        /// once at construction. It is what a typed '.' or ',' becomes, and what OnKeyPress
        /// searches for to find the decimal part.
        /// </summary>
        char DecSep;
        TUnit pUnit;
        double pValue;
        int pDecimalCount;
        /// <summary>
        /// True between OnEnter and OnValidated. While it is set, SetText leaves the text alone so
        /// the user's raw input is not overwritten.
        /// </summary>
        bool pEditing;

        public UnitEdit()
        {

            this.DecSep = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator[0];
            this.pUnit = default(TUnit);
            this.pDecimalCount = 0;
            this.pEditing = false;
            // The range starts as the full double range, so any parsed value is accepted until
            // MinValue or MaxValue is narrowed.
            this._MinValue = Double.MinValue;
            this._MaxValue = Double.MaxValue;
            this._BackColor = SystemColors.Window;
            this._DisabledBackColor = SystemColors.Control;
            this._WarningColor = Color.Pink;

            this.ValueChanged += new ValueChangedEventHandler(this.Handle_ValueChanged);
            this.InvalidValueDiscarded += new InvalidValueDiscardedEventHandler(this.Handle_InvalidValueDiscarded);

            this.BackColor = this._BackColor;

            // Shows the initial value 0 formatted with the current unit, because pEditing is still
            // false.
            this.SetText();

        }

        protected override void OnEnter(EventArgs e)
        {
            // Shows the number without the unit so it can be edited and parsed back. For example,
            // 3.14159 with DecimalCount 2 becomes "3.14".
            this.Text = Math.Round(this.pValue, this.pDecimalCount).ToString();
            this.pEditing = true;
            base.OnEnter(e);
        }



        protected override void OnValidated(EventArgs e)
        {
            // Parses the edited text while pEditing is still true, then clears the flag so the
            // following SetText can add the unit again.
            this.UpdateValue();
            this.pEditing = false;
            this.SetText();
            base.OnValidated(e);
        }
        /// <summary>
        /// Counts how many times SearchFor occurs in SearchIn. Splitting gives one more piece than
        /// there are separators, so the upper bound equals the count. For example, "1,5,2" split on
        /// "," gives 3 pieces and an upper bound of 2.
        /// </summary>
        int GetStrCount(string SearchFor, string SearchIn)
        {
            string[] VArray = Strings.Split(SearchIn, SearchFor, -1, CompareMethod.Binary);
            int VCount = 0;

            if (!(Information.IsNothing(VArray))) {
                VCount = VArray.GetUpperBound(0);
                VArray = new string[] {  };
            }
            return VCount;
        }

        /// <summary>
        /// Returns s without its last i characters, or null when s is null or i is at least its
        /// length. For example, "12,345" with i = 1 gives "12,34".
        /// </summary>
        string DelRight(string s, int i)
        {
            if (!(!(Information.IsNothing(s)))) {
                return null;
            }

            if (i >= s.Length) {
                return null;
            }

            return Strings.LSet(s, (Strings.Len(s) - i));
        }
        bool IsInRange(string Value)
        {
            double dValue = 0.0;
            // If the text does not parse, TryParse leaves dValue at 0, and that 0 is what gets
            // tested.
            double.TryParse(Value, out dValue);

            return ((dValue >= this.MinValue | dValue >= 0) & dValue <= this.MaxValue);
        }

        private enum ASCII
        {
            BS = 8
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            // Removes the selection first, so the typed character replaces it and SelectionStart
            // is the insertion point.
            this.SelectedText = "";
            int TM_SelPos = this.SelectionStart;
            int Asc = Strings.Asc(e.KeyChar);

            if ((Asc >= Strings.Asc("0") & Asc <= Strings.Asc("9"))) {
                if (this.Text != "") {
                    if (this.IsInRange(this.Text.Insert(this.SelectionStart, Conversions.ToString(e.KeyChar)))) {

                        // InStr is 1-based and gives 0 when no separator is present. With "3,14",
                        // the separator is at 2 and 4 - 2 = 2 decimals are already typed.
                        int TM_CommaPos = Strings.InStr(this.Text, this.DecSep.ToString());
                        if ((TM_CommaPos > 0 & (this.Text.Length - TM_CommaPos) >= this.pDecimalCount)) {
                            // When the decimals already reach DecimalCount, the last digit is
                            // dropped to make room. The base class then inserts the new digit at
                            // the restored caret, so "3,14" with the caret at the end ends up as
                            // "3,15" after typing 5.
                            this.Text = this.DelRight(this.Text, 1);
                            this.SelectionStart = TM_SelPos;
                        }
                    } else {
                        // A digit that would put the value out of range is swallowed, and the text
                        // is replaced by MaxValue with the caret moved to the end.
                        e.Handled = true;
                        this.Text = this.MaxValue.ToString();
                        this.SelectionStart = this.TextLength;
                    }
                }
            } else if (((Asc == Strings.Asc(".")) | (Asc == Strings.Asc(",")))) {
                // A separator is let through only on empty text, or when there is no comma yet,
                // the text has at most 6 characters and DecimalCount is above 0. Either key is
                // entered as the culture's decimal separator.
                if (((this.Text != "") & !((this.Text.Length > 0 & this.GetStrCount(this.DecSep.ToString(), this.Text) == 0 & this.Text.Length <= 6 & this.pDecimalCount > 0)))) {
                    // Suppressing the key keeps it from reaching the base TextBox.
                    e.Handled = true;
                } else {
                    e.KeyChar = this.DecSep;
                }
            } else if (Asc == Strings.Asc("-")) {
                // A minus sign is accepted only as the first character, only when none is present
                // yet, and only if MinValue allows negatives.
                if (!(this.GetStrCount("-", this.Text) == 0 & this.SelectionStart == 0 & this.MinValue < 0)) {
                    e.Handled = true;
                }
            }

            base.OnKeyPress(e);
        }

        protected void OnInvalidValueDiscarded(EventArgs e)
        {
            // Copying to a local first means a handler removed on another thread cannot turn the
            // field null between the check and the call.
            InvalidValueDiscardedEventHandler InvalidValueDiscardedEvent = this.InvalidValueDiscardedEvent;
            if ((InvalidValueDiscardedEvent != null)) {
                InvalidValueDiscardedEvent(this, e);
            }

        }

        protected void OnValueChanged(EventArgs e)
        {
            // Takes a local snapshot before the null check, for the same reason as
            // OnInvalidValueDiscarded.
            ValueChangedEventHandler ValueChangedEvent = this.ValueChangedEvent;
            if ((ValueChangedEvent != null)) {
                ValueChangedEvent(this, e);
            }

        }

        private void Handle_InvalidValueDiscarded(object sender, EventArgs e)
        {
        }

        private void Handle_ValueChanged(object sender, EventArgs e)
        {
        }

        public void Dispose()
        {
            this.ValueChanged -= new ValueChangedEventHandler(this.Handle_ValueChanged);
            this.InvalidValueDiscarded -= new InvalidValueDiscardedEventHandler(this.Handle_InvalidValueDiscarded);
            base.Dispose();
        }

        protected override void OnKeyUp(KeyEventArgs e)
        {
            base.OnKeyUp(e);
            // Keeps Value in step with every keystroke. While editing, the SetText call inside the
            // Value setter changes nothing on screen.
            this.UpdateValue();
        }

        void UpdateValue()
        {
            try {
                string NewValue = this.Text;
                // Empty text counts as 0, so clearing the box sets Value to 0 when 0 is in range.
                if (NewValue == "") {
                    NewValue = "0";
                }
                this.Value = double.Parse(NewValue);
            } catch (Exception ex) {
                // Text that does not parse, such as a lone "-", is caught here. SetText restores
                // the formatted value only when not editing, so during editing the text stays as
                // typed.
                ProjectData.SetProjectError(ex);
                this.SetText();
                ProjectData.ClearProjectError();
            }

        }

        void SetText()
        {
            if (!(this.pEditing)) {
                // Builds the custom format "0.00" for DecimalCount 2. For example, 3.14159 with
                // unit "mm" is shown as "3.14 mm", with the culture's decimal separator.
                string dStr = new string('0', this.DecimalCount);

                if (dStr.Length > 0) {
                    this.Text = String.Format("{0:0." + dStr + "} " + pUnit.Text, Math.Round(pValue, pDecimalCount));
                } else {
                    // With no decimals, the value is rounded to a whole number and the unit
                    // appended, so 2.6 becomes "3 mm".
                    this.Text = Math.Round(this.pValue, this.pDecimalCount).ToString() + " " + this.pUnit.Text;
                }
            }
        }

        public override string Text
        {
            get
            {
                return base.Text;
            }
            set
            {
                base.Text = value;
            }
        }

        public int DecimalCount
        {
            get
            {
                return this.pDecimalCount;
            }
            set
            {
                // Negative counts are ignored. The text is not reformatted here, so a new count
                // shows up the next time SetText runs.
                if (value >= 0) {
                    this.pDecimalCount = value;
                }
            }
        }

        public TUnit Unit
        {
            get
            {
                return this.pUnit;
            }
            set
            {
                this.pUnit = value;
                this.SetText();
            }
        }

        public string UnitText
        {
            get
            {
                return this.pUnit.Text;
            }
            set
            {
                this.pUnit.Text = value;
                this.SetText();
            }
        }

        public double Value
        {
            get
            {
                return this.pValue;
            }
            set
            {
                // Assigning the current value raises no event. An out-of-range value is not
                // stored; it raises InvalidValueDiscarded and keeps the old value.
                if (this.pValue != value) {
                    if ((value >= this.MinValue & value <= this.MaxValue)) {
                        this.pValue = value;
                        this.OnValueChanged(new EventArgs());
                    } else {
                        this.OnInvalidValueDiscarded(new EventArgs());
                    }
                }
                // Reformats even when nothing changed, which puts the unit display back after a
                // discarded value.
                this.SetText();
            }
        }


        private double _MinValue;

        public double MinValue
        {
            get
            {
                return this._MinValue;
            }
            set
            {
                // The new minimum is ignored if it equals the old one or is above MaxValue. A
                // current value below it is raised first. For example, moving Min from 0 to 10
                // with Value 5 sets Value to 10 and raises ValueChanged.
                if ((value != this.MinValue) && value <= this.MaxValue) {
                    if (this.Value < value) {
                        this.Value = value;
                    }
                    this._MinValue = value;
                }
            }
        }

        private double _MaxValue;

        public double MaxValue
        {
            get
            {
                return this._MaxValue;
            }
            set
            {
                // Mirror of MinValue. A maximum below MinValue is ignored, and a larger current
                // Value is lowered to the new maximum before it is stored.
                if ((value != this.MaxValue && value >= this.MinValue)) {
                    if (this.Value > value) {
                        this.Value = value;
                    }
                    this._MaxValue = value;
                }
            }
        }

        private Color _BackColor;
        private Color _DisabledBackColor;
        private Color _WarningColor;

        public override Color BackColor
        {
            get
            {
                // A disabled control reports the stored disabled color instead of its normal back
                // color.
                if ((!(this.Enabled))) {
                    return this._DisabledBackColor;
                } else {
                    return this._BackColor;
                }
            }
            set
            {
                // Changes apply only while enabled and only when the color differs from what the
                // getter reports.
                if (this.Enabled && this.BackColor != value) {
                    base.BackColor = value;
                    this._BackColor = value;
                }
            }
        }

        public bool Readonly
        {
            set
            {
                // Clearing Selectable together with ReadOnly, so the control stops being
                // selectable as well as editable.
                this.SetStyle(ControlStyles.Selectable, !value);
                this.ReadOnly = value;
            }
            get
            {
                return this.ReadOnly;
            }
        }

    }

}
