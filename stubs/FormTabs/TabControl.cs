// Stand-in for the tab control that hosts forms as pages (RALTAREN's main window tc1): a strip
// of page headers above a panel that shows the selected page's form.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;

namespace FormTabs
{
    public class TabControl : Control
    {
        private readonly FlowLayoutPanel m_Headers = new FlowLayoutPanel();
        private readonly Panel m_Content = new Panel();
        private readonly TabPageCollection m_Pages;
        private TabPage m_Selected;

        /// <summary>Raised when another page becomes the selected one.</summary>
        public event EventHandler SelectedTabChanged;

        public TabControl()
        {
            m_Pages = new TabPageCollection(this);
            m_Headers.Dock = DockStyle.Top;
            m_Headers.Height = 26;
            m_Headers.WrapContents = false;
            m_Headers.Padding = new Padding(2, 2, 2, 0);
            m_Content.Dock = DockStyle.Fill;
            Controls.Add(m_Content);
            Controls.Add(m_Headers);
        }

        public TabPageCollection TabPages
        {
            get { return m_Pages; }
        }

        internal TabPage SelectedTab
        {
            get { return m_Selected; }
        }

        /// <summary>The form of the selected page, Nothing when there is none.</summary>
        public Form SelectedForm
        {
            get { return m_Selected == null ? null : m_Selected.Form; }
        }

        internal void SelectTab(TabPage page)
        {
            if (page == m_Selected) return;
            TabPage old = m_Selected;
            m_Selected = page;
            if (page != null)
            {
                page.Form.Visible = true;
                page.Form.BringToFront();
                page.Invalidate();
            }
            if (old != null)
            {
                if (old.Owner == this) old.Form.Visible = false;
                old.Invalidate();
            }
            if (SelectedTabChanged != null) SelectedTabChanged(this, EventArgs.Empty);
        }

        internal void Attach(TabPage page)
        {
            Form form = page.Form;
            form.TopLevel = false;
            form.FormBorderStyle = FormBorderStyle.None;
            form.Dock = DockStyle.Fill;
            form.Visible = false;
            form.TextChanged += page.FormTextChanged;
            form.FormClosed += PageFormClosed;
            page.Owner = this;
            m_Content.Controls.Add(form);
            m_Headers.Controls.Add(page);
        }

        internal void Detach(TabPage page, int index)
        {
            page.Owner = null;
            page.Form.TextChanged -= page.FormTextChanged;
            page.Form.FormClosed -= PageFormClosed;
            m_Headers.Controls.Remove(page);
            m_Content.Controls.Remove(page.Form);
            if (page == m_Selected)
                SelectTab(m_Pages.Count == 0 ? null : m_Pages[Math.Min(index, m_Pages.Count - 1)]);
        }

        /// <summary>A form that closes itself takes its page with it.</summary>
        private void PageFormClosed(object sender, FormClosedEventArgs e)
        {
            TabPage page = m_Pages[(Form)sender];
            if (page != null) m_Pages.Drop(page);
        }
    }

    /// <summary>The pages of a TabControl, in header order.</summary>
    public class TabPageCollection : IEnumerable<TabPage>
    {
        private readonly TabControl m_Owner;
        private readonly List<TabPage> m_List = new List<TabPage>();

        internal TabPageCollection(TabControl owner)
        {
            m_Owner = owner;
        }

        public int Count
        {
            get { return m_List.Count; }
        }

        internal TabPage this[int index]
        {
            get { return m_List[index]; }
        }

        /// <summary>The page that hosts form, Nothing when none does.</summary>
        public TabPage this[Form form]
        {
            get { return m_List.Find(p => p.Form == form); }
        }

        /// <summary>Hosts form in a new page and selects it.</summary>
        public TabPage Add(Form form)
        {
            TabPage page = new TabPage(form);
            m_List.Add(page);
            m_Owner.Attach(page);
            page.Select();
            return page;
        }

        /// <summary>Removes the page and closes its form.</summary>
        public void Remove(TabPage page)
        {
            if (Drop(page)) page.Form.Close();
        }

        internal bool Drop(TabPage page)
        {
            int index = m_List.IndexOf(page);
            if (index < 0) return false;
            m_List.RemoveAt(index);
            m_Owner.Detach(page, index);
            page.Dispose();
            return true;
        }

        public IEnumerator<TabPage> GetEnumerator()
        {
            return m_List.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
