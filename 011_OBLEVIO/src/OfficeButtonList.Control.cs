/*
 * User control that lines up its buttons either top to bottom or left to right, sharing its own
 * height or width among the visible ones. Buttons reach it through the Buttons collection: an
 * insert there raises ButtonAdded, whose handler calls AddButton to make the button a radio-style
 * child control and redo the layout. ResizeButtons runs again when the control is resized, the
 * layout changes, a button is removed, or a child raises OB_VisibleChanged. The last size seen in
 * OnResize is kept in pWidth and pHeight and drives each layout.
 */
using System;
using System.Windows.Forms;

namespace OBLEVIO {
    [System.ComponentModel.Designer(typeof(OfficeButtonListDesigner))]
    public class OfficeButtonList : System.Windows.Forms.UserControl {
        private int pWidth;
        private int pHeight;
        private eListLayout pListLayout;
        private bool pMultiSelect;
        /// <summary>
        /// While true, OnResize leaves the stored size and layout alone.
        /// </summary>
        private bool pInnerResize;
        private OfficeButtonCollection pButtons;
        private System.ComponentModel.IContainer components;

        public enum eListLayout {
            Vertical,
            Horizontal,
            /// <summary>
            /// An alias with the same value as Horizontal, so it lays out the same way.
            /// </summary>
            horz_scroll = Horizontal
        }

        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
        }

        public OfficeButtonList() {
            this.pWidth = 120;
            this.pHeight = 59;
            this.pListLayout = OfficeButtonList.eListLayout.Vertical;
            this.pMultiSelect = false;
            this.pInnerResize = false;
            this.pButtons = new OfficeButtonCollection(this);
            InitializeComponent();
            this.pButtons.ButtonAdded += HandleButtonAdded;
            this.pButtons.ButtonRemoved += HandleButtonRemoved;
        }

        private void Handle_OBVisibleChanged(object sender, OfficeButtonEventArgs e) {
            ResizeButtons();
        }

        /// <summary>
        /// Returns the button count after adding, or -1 when the button is already a child control,
        /// in which case only the layout is redone.
        /// </summary>
        public int AddButton(OfficeButton Btn) {
            if (!base.Controls.Contains((Control)Btn)) {
                // A button handed in directly joins the collection first, which brings it back here.
                if (Btn is LockedOfficeButton locked && !((System.Collections.IList)this.Buttons).Contains(locked)) {
                    this.Buttons.Add(locked);
                    return this.Buttons.Count;
                }
                // Every button added here is forced to radio-button style.
                Btn.ButtonStyle = OfficeButton.eStyle.RadioButton;
                base.Controls.Add((Control)Btn);
                Btn.OB_VisibleChanged += Handle_OBVisibleChanged;
                ResizeButtons();
                return this.Buttons.Count;
            } else {
                ResizeButtons();
                return -1;
            }
        }

        private void HandleButtonAdded(object sender, OfficeButtonEventArgs e) {
            AddButton(e.OfficeButton);
        }

        private void HandleButtonRemoved(object sender, OfficeButtonEventArgs e) {
            ResizeButtons();
        }

        /// <summary>
        /// Returns early when the collection is empty or no button is visible, which also keeps the
        /// division by visibleCount below from running with zero.
        /// </summary>
        public void ResizeButtons() {
            if (this.Buttons.Count == 0) {
                return;
            }
            int visibleCount = 0;
            int last = checked(this.Buttons.Count - 1);
            for (int i = 0; i <= last; i = checked(i + 1)) {
                if (this.Buttons[i].Visible) {
                    visibleCount = checked(visibleCount + 1);
                }
            }
            if (visibleCount == 0) {
                return;
            }
            switch (this.pListLayout) {
                case eListLayout.Vertical: {
                        int width = pWidth;
                        int top = 0;
                        // Heights are cut from pHeight plus one pixel per visible button, because
                        // each next button starts one pixel above the previous bottom so
                        // neighbours share a border. Example with 59 pixels and three visible
                        // buttons at indices 0 to 2: total 61, heights 20, 20 and 21 from
                        // differences of rounded multiples of 20.33, tops 0, 19 and 38, and the
                        // last bottom lands at 59.
                        int total = checked(pHeight + visibleCount - 1);
                        int lastIndex = checked(Buttons.Count - 1);
                        for (int i = 0; i <= lastIndex; i = checked(i + 1)) {
                            if (Buttons[i].Visible) {
                                int height = checked((int)System.Math.Round((double)total / (double)visibleCount * (double)i) - (int)System.Math.Round((double)total / (double)visibleCount * (double)(i - 1)));
                                Buttons[i].Size = new System.Drawing.Size(width, height);
                                Buttons[i].Location = new System.Drawing.Point(0, top);
                                top = checked(top + (height - 1));
                            }
                        }
                        Invalidate();
                        break;
                    }
                case eListLayout.Horizontal: {
                        int height = pHeight;
                        int left = 0;
                        // Same split as the vertical case, along the width, with left edges
                        // overlapping by one pixel.
                        int total = checked(pWidth + visibleCount - 1);
                        int lastIndex = checked(Buttons.Count - 1);
                        for (int i = 0; i <= lastIndex; i = checked(i + 1)) {
                            if (Buttons[i].Visible) {
                                int width = checked((int)System.Math.Round((double)total / (double)visibleCount * (double)i) - (int)System.Math.Round((double)total / (double)visibleCount * (double)(i - 1)));
                                Buttons[i].Size = new System.Drawing.Size(width, height);
                                Buttons[i].Location = new System.Drawing.Point(left, 0);
                                left = checked(left + (width - 1));
                            }
                        }
                        Invalidate();
                        break;
                    }
            }
        }

        protected override void OnResize(System.EventArgs e) {
            base.OnResize(e);
            // Records the new size before the layout so the split uses it.
            if (!this.pInnerResize) {
                this.pWidth = base.Width;
                this.pHeight = base.Height;
                ResizeButtons();
            }
        }

        /// <summary>
        /// Serialized by content, so the designer writes the buttons themselves rather than
        /// assigning a new collection.
        /// </summary>
        [System.ComponentModel.Description("Liste der Buttons")]
        [System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
        public OfficeButtonCollection Buttons => this.pButtons;

        public int ButtonCount => this.pButtons.Count;

        public eListLayout ListLayout {
            get { return pListLayout; }
            set { this.pListLayout = value; ResizeButtons(); }
        }

        /// <summary>
        /// Matches the initial pWidth and pHeight set in the constructor.
        /// </summary>
        protected override System.Drawing.Size DefaultSize => new System.Drawing.Size(120, 59);

        protected override Cursor DefaultCursor => Cursors.Hand;
    }
}
