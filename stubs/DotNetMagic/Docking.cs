// Stand-in for Crownwood DotNetMagic's docking (DockingManager, Content, ContentCollection,
// WindowContent; not served). A content's control is shown in a WindowContent (caption bar with
// the title and a close button) docked to the left or right of the manager's container, with a
// Splitter beside it to resize it; the container's other controls fill the rest. No floating or
// auto-hide: those sizes are kept only.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Crownwood.DotNetMagic.Common;

namespace Crownwood.DotNetMagic.Docking
{
    public enum State { DockLeft, DockRight }

    public class Content
    {
        private readonly DockingManager manager;
        private Size displaySize;
        private bool captionBar = true;
        private bool closeButton = true;
        private string fullTitle;
        private string title;

        internal Content(DockingManager manager, Control control, string title)
        {
            this.manager = manager;
            Control = control;
            this.title = title;
            fullTitle = title;
        }

        internal DockingManager Manager
        {
            get { return manager; }
        }

        internal Control Control { get; private set; }
        internal WindowContent Window { get; set; }
        internal Splitter Splitter { get; set; }

        public Size AutoHideSize { get; set; }
        public Size FloatingSize { get; set; }
        public bool HideButton { get; set; }

        public bool CaptionBar
        {
            get { return captionBar; }
            set
            {
                captionBar = value;
                Window?.ShowCaption();
            }
        }

        public bool CloseButton
        {
            get { return closeButton; }
            set
            {
                closeButton = value;
                Window?.ShowCaption();
            }
        }

        /// <summary>Once docked, the width is the window's current width (the user may have dragged it).</summary>
        public Size DisplaySize
        {
            get { return Window == null ? displaySize : new Size(Window.Width, displaySize.Height); }
            set
            {
                displaySize = value;
                if (Window != null) Window.Width = value.Width;
            }
        }

        public string FullTitle
        {
            get { return fullTitle; }
            set
            {
                fullTitle = value;
                Window?.ShowCaption();
            }
        }

        public string Title
        {
            get { return title; }
            set
            {
                title = value;
                Window?.ShowCaption();
            }
        }
    }

    public class WindowContent : Control
    {
        private readonly Content content;
        private readonly Label caption = new Label();
        private readonly Label close = new Label();

        internal WindowContent(Content content)
        {
            this.content = content;
            caption.Dock = DockStyle.Top;
            caption.Height = Font.Height + 6;
            caption.TextAlign = ContentAlignment.MiddleLeft;
            caption.BackColor = SystemColors.ActiveCaption;
            caption.ForeColor = SystemColors.ActiveCaptionText;
            close.Text = "x";
            close.Dock = DockStyle.Right;
            close.Width = caption.Height;
            close.TextAlign = ContentAlignment.MiddleCenter;
            close.Click += delegate { content.Manager.HideContent(content); };
            caption.Controls.Add(close);
            content.Control.Dock = DockStyle.Fill;
            content.Control.Visible = true;
            Controls.Add(content.Control);
            Controls.Add(caption);
            Width = content.DisplaySize.Width;
            ShowCaption();
        }

        internal void ShowCaption()
        {
            caption.Text = string.IsNullOrEmpty(content.FullTitle) ? content.Title : content.FullTitle;
            caption.Visible = content.CaptionBar;
            close.Visible = content.CloseButton;
        }
    }

    public class ContentCollection : CollectionBase
    {
        private readonly DockingManager manager;

        internal ContentCollection(DockingManager manager)
        {
            this.manager = manager;
        }

        public Content Add(Control control, string title)
        {
            Content content = new Content(manager, control, title);
            List.Add(content);
            return content;
        }
    }

    public class DockingManager
    {
        private readonly Control container;
        private readonly ContentCollection contents;

        public DockingManager(Control container, VisualStyle vs)
        {
            this.container = container;
            contents = new ContentCollection(this);
        }

        public ContentCollection Contents
        {
            get { return contents; }
        }

        /// <summary>The control that fills the container beside the docked contents.</summary>
        public Control InnerControl { get; set; }

        /// <summary>Docks the content at the container's outer edge on the given side and shows it.</summary>
        public WindowContent AddContentWithState(Content c, State state)
        {
            if (c.Window == null)
            {
                c.Window = new WindowContent(c);
                c.Splitter = new Splitter();
            }
            DockStyle side = state == State.DockRight ? DockStyle.Right : DockStyle.Left;
            c.Splitter.Dock = side;
            c.Window.Dock = side;
            // The last controls in the collection are docked first, so the window takes the edge
            // and the splitter lies between it and the rest.
            container.Controls.Add(c.Splitter);
            container.Controls.Add(c.Window);
            container.Controls.SetChildIndex(c.Splitter, container.Controls.Count - 2);
            container.Controls.SetChildIndex(c.Window, container.Controls.Count - 1);
            ShowContent(c);
            return c.Window;
        }

        public void HideAllContents()
        {
            foreach (Content c in contents) HideContent(c);
        }

        public bool HideContent(Content c)
        {
            if (c.Window == null) return false;
            c.Window.Visible = false;
            c.Splitter.Visible = false;
            return true;
        }

        public bool ShowContent(Content c)
        {
            if (c.Window == null) return AddContentWithState(c, State.DockLeft) != null;
            c.Window.Visible = true;
            c.Splitter.Visible = true;
            return true;
        }
    }
}
