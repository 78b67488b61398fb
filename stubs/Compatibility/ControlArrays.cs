// Stands in for the Visual Basic 6 compatibility library's control arrays (LabelArray, RadioButtonArray of
// Microsoft.VisualBasic.Compatibility.VB6): the designer gives each control its index with SetIndex, the form
// reads them back by index, and the array raises the controls' events with the control as sender.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public abstract class BaseControlArray : Component, ISupportInitialize
    {
        private readonly Dictionary<short, Control> controls = new Dictionary<short, Control>();
        private readonly Dictionary<Control, short> indices = new Dictionary<Control, short>();

        protected BaseControlArray()
        {
        }

        protected BaseControlArray(IContainer Container)
        {
            if (Container != null)
                Container.Add(this);
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        protected Control BaseGetItem(short Index)
        {
            return controls[Index];
        }

        protected void BaseSetIndex(Control o, short Index)
        {
            short old;
            if (indices.TryGetValue(o, out old))
                controls.Remove(old);
            else
                HookUpControlEvents(o);
            controls[Index] = o;
            indices[o] = Index;
        }

        protected short BaseGetIndex(Control o)
        {
            return indices[o];
        }

        protected virtual void HookUpControlEvents(Control o)
        {
        }
    }

    public class LabelArray : BaseControlArray
    {
        public LabelArray()
        {
        }

        public LabelArray(IContainer Container) : base(Container)
        {
        }

        public Label this[short Index]
        {
            get { return (Label)BaseGetItem(Index); }
        }

        public short GetIndex(Label o)
        {
            return BaseGetIndex(o);
        }

        public void SetIndex(Label o, short Index)
        {
            BaseSetIndex(o, Index);
        }
    }

    public class RadioButtonArray : BaseControlArray
    {
        public event EventHandler CheckedChanged;

        public RadioButtonArray()
        {
        }

        public RadioButtonArray(IContainer Container) : base(Container)
        {
        }

        public RadioButton this[short Index]
        {
            get { return (RadioButton)BaseGetItem(Index); }
        }

        public short GetIndex(RadioButton o)
        {
            return BaseGetIndex(o);
        }

        public void SetIndex(RadioButton o, short Index)
        {
            BaseSetIndex(o, Index);
        }

        protected override void HookUpControlEvents(Control o)
        {
            ((RadioButton)o).CheckedChanged += (sender, e) =>
            {
                EventHandler handler = CheckedChanged;
                if (handler != null) handler(sender, e);
            };
        }
    }
}
