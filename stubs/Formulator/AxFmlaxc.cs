// STAND-IN: the Formulator ActiveX formula editor (CLSID AD882E9D-2CA8-4955-8F87-B26B92445626)
// together with its AxHost wrapper. There is no COM here and Mono cannot host an ActiveX control, so
// this plain Windows Forms control takes their place: the MathML is edited as plain text, an edit is
// reported through the control's own event interface, and ExportImage draws the formula's text into
// a picture. It holds only the members that the project calls.
namespace AxFMLAXCLib
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    public class AxFmlaxc : UserControl, ISupportInitialize
    {
        private readonly TextBox editor = new TextBox();

        /// <summary>
        /// The control reports its notifications to this sink, as the ActiveX control does to its
        /// wrapper's sink; the multicaster raises them on this wrapper.
        /// </summary>
        private readonly FMLAXCLib._DFmlaxcEvents eventMulticaster;

        public AxFmlaxc()
        {
            this.editor.Multiline = true;
            this.editor.ScrollBars = ScrollBars.Both;
            this.editor.Dock = DockStyle.Fill;
            this.Controls.Add(this.editor);
            this.eventMulticaster = new AxFmlaxcEventMulticaster(this);
            this.editor.TextChanged += (sender, e) => this.eventMulticaster.OnChange();
        }

        /// <summary>
        /// The persisted state of the ActiveX control. The stand-in has none of its own to restore.
        /// </summary>
        public AxHost.State OcxState { get; set; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        public virtual void SetMathML(string strText)
        {
            this.editor.Text = strText;
        }

        public virtual string GetMathMLStr()
        {
            return this.editor.Text;
        }

        /// <summary>
        /// Writes a picture of the formula's text to strPath (PNG).
        /// </summary>
        public virtual void ExportImage(string strPath)
        {
            string text = this.editor.Text;
            Size size;
            using (Bitmap probe = new Bitmap(1, 1))
            using (Graphics g = Graphics.FromImage(probe))
            {
                size = Size.Ceiling(g.MeasureString(text, this.editor.Font));
            }
            using (Bitmap picture = new Bitmap(Math.Max(size.Width, 1) + 8, Math.Max(size.Height, 1) + 8))
            {
                using (Graphics g = Graphics.FromImage(picture))
                {
                    g.Clear(Color.White);
                    g.DrawString(text, this.editor.Font, Brushes.Black, 4, 4);
                }
                picture.Save(strPath, System.Drawing.Imaging.ImageFormat.Png);
            }
        }

        public event EventHandler OnChange;
        public new event EventHandler OnEnter;
        public event _DFmlaxcEvents_OnCharEventHandler OnChar;
        public event EventHandler OnSetFocus;
        public event EventHandler OnKillFocus;
        public event _DFmlaxcEvents_OnLMouseClickEventHandler OnLMouseClick;
        public event _DFmlaxcEvents_OnLMouseDblClickEventHandler OnLMouseDblClick;
        public event _DFmlaxcEvents_OnRMouseClickEventHandler OnRMouseClick;
        public event _DFmlaxcEvents_OnRMouseDblClickEventHandler OnRMouseDblClick;
        public event _DFmlaxcEvents_OnCommandEventHandler OnCommand;

        internal void RaiseOnOnChange(object sender, EventArgs e)
        {
            if (this.OnChange != null)
            {
                this.OnChange(sender, e);
            }
        }

        internal void RaiseOnOnEnter(object sender, EventArgs e)
        {
            if (this.OnEnter != null)
            {
                this.OnEnter(sender, e);
            }
        }

        internal void RaiseOnOnChar(object sender, _DFmlaxcEvents_OnCharEvent e)
        {
            if (this.OnChar != null)
            {
                this.OnChar(sender, e);
            }
        }

        internal void RaiseOnOnSetFocus(object sender, EventArgs e)
        {
            if (this.OnSetFocus != null)
            {
                this.OnSetFocus(sender, e);
            }
        }

        internal void RaiseOnOnKillFocus(object sender, EventArgs e)
        {
            if (this.OnKillFocus != null)
            {
                this.OnKillFocus(sender, e);
            }
        }

        internal void RaiseOnOnLMouseClick(object sender, _DFmlaxcEvents_OnLMouseClickEvent e)
        {
            if (this.OnLMouseClick != null)
            {
                this.OnLMouseClick(sender, e);
            }
        }

        internal void RaiseOnOnLMouseDblClick(object sender, _DFmlaxcEvents_OnLMouseDblClickEvent e)
        {
            if (this.OnLMouseDblClick != null)
            {
                this.OnLMouseDblClick(sender, e);
            }
        }

        internal void RaiseOnOnRMouseClick(object sender, _DFmlaxcEvents_OnRMouseClickEvent e)
        {
            if (this.OnRMouseClick != null)
            {
                this.OnRMouseClick(sender, e);
            }
        }

        internal void RaiseOnOnRMouseDblClick(object sender, _DFmlaxcEvents_OnRMouseDblClickEvent e)
        {
            if (this.OnRMouseDblClick != null)
            {
                this.OnRMouseDblClick(sender, e);
            }
        }

        internal void RaiseOnOnCommand(object sender, _DFmlaxcEvents_OnCommandEvent e)
        {
            if (this.OnCommand != null)
            {
                this.OnCommand(sender, e);
            }
        }
    }
}
