/*
 * Typed list of LockedOfficeButton items that announces its changes: an insert raises ButtonAdded
 * with the new button, and a removal disposes the removed button before raising ButtonRemoved. The
 * owning OfficeButtonList subscribes to both events and lays out its buttons in response, so
 * adding through Add is what puts a button into the list control.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;

namespace OBLEVIO {
    /// <summary>
    /// Carries the button an event concerns; it can be null, as ButtonRemoved sends it.
    /// </summary>
    public class OfficeButtonEventArgs : EventArgs {
        private OfficeButton pBtn;

        public OfficeButtonEventArgs(OfficeButton btn) {
            this.pBtn = btn;
        }

        public OfficeButton OfficeButton => this.pBtn;
    }

    public class OfficeButtonCollection : CollectionBase {
        protected OfficeButtonList OwnerControl;
        public delegate void ButtonAddedEventHandler(object sender, OfficeButtonEventArgs e);
        public delegate void ButtonRemovedEventHandler(object sender, OfficeButtonEventArgs e);
        private ButtonAddedEventHandler ButtonAddedEvent;
        private ButtonRemovedEventHandler ButtonRemovedEvent;

        public event ButtonAddedEventHandler ButtonAdded {
            // Synchronized accessors lock on the instance, so concurrent subscribe and unsubscribe
            // calls don't lose handlers.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add {
                ButtonAddedEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {
                ButtonAddedEvent -= value;
            }
        }

        public event ButtonRemovedEventHandler ButtonRemoved {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add {
                ButtonRemovedEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {
                ButtonRemovedEvent -= value;
            }
        }

        public OfficeButtonCollection(OfficeButtonList owner) {
            OwnerControl = owner;
        }

        public void Add(LockedOfficeButton Button)
        {
            List.Add(Button);
        }

        public LockedOfficeButton this[int index] {
            get { return (LockedOfficeButton)List[index]; }
        }

        protected override void OnInsertComplete(int index, object value) {
            // Copying the delegate to a local first means a handler removed between the check and
            // the call cannot leave a null to invoke.
            ButtonAddedEventHandler ButtonAddedEvent = this.ButtonAddedEvent;
            if (ButtonAddedEvent != null) {
                ButtonAddedEvent(this, new OfficeButtonEventArgs((LockedOfficeButton)value));
            }
        }

        /// <summary>
        /// Disposes the removed button, then signals with no button attached.
        /// </summary>
        protected override void OnRemoveComplete(int index, object value) {
            ((LockedOfficeButton)value).Dispose();
            ButtonRemovedEventHandler ButtonRemovedEvent = this.ButtonRemovedEvent;
            if (ButtonRemovedEvent != null) {
                ButtonRemovedEvent(this, new OfficeButtonEventArgs(null));
            }
        }
    }
}
