/*
 * Connects the AppManager engine to a Windows Forms window. The constructor builds the panes and
 * menus and routes canvas mouse and key input to App.handleCallback. OnLoad then hands the engine
 * GCHandle pointers to the form, console, status bar, callback object, component viewer and
 * breakpoint list, and opens the OpenGL manager on the canvas. OnFormClosed tears these down and
 * frees the handles. Menu commands made with Item call UpdateState afterwards, so the status bar
 * and component viewer follow the engine's state.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using AppWrapper;
using Widgets;

namespace VisualProgrammer
{
    /// <summary>
    /// The front end's main window: menus over AppManager, the canvas, the component palette, the
    /// console, the status bar, the component viewer and the breakpoint list.
    /// </summary>
    public class MainForm : Form
    {
        public readonly AppManager App = new AppManager();
        public readonly OGLManager Ogl = new OGLManager();
        public readonly TextBox Console = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Bottom, Height = 120 };
        public readonly StatusBar StatusBar = new StatusBar { ShowPanels = true };
        /// <summary>
        /// A CanvasPanel rather than a plain Panel, so it can take focus and receive every key.
        /// </summary>
        public readonly Panel Canvas = new CanvasPanel { Dock = DockStyle.Fill, BackColor = Color.White };
        public readonly Panel CompViewer = new Panel { Dock = DockStyle.Right, Width = 220 };
        public readonly TreeView Palette = new TreeView { Dock = DockStyle.Left, Width = 200 };
        /// <summary>
        /// The breakpoint list is a form, so TopLevel must be false before it can be added to
        /// Controls as a child.
        /// </summary>
        public readonly VP_BreakpointList BreakpointList = new VP_BreakpointList { TopLevel = false, FormBorderStyle = FormBorderStyle.None, Dock = DockStyle.Bottom, Height = 140, Visible = true };
        public readonly ProgramCallback Callback;
        /// <summary>
        /// Every pointer made by Handle stays allocated here until OnFormClosed frees it.
        /// </summary>
        private readonly List<GCHandle> m_handles = new List<GCHandle>();
        /// <summary>
        /// Kept so the search dialog is built once and reused until it is disposed.
        /// </summary>
        private VP_SearchDialog m_searchDialog;

        public MainForm()
        {
            Text = "Visual Programmer";
            Size = new Size(1000, 720);
            KeyPreview = true;
            // Callback is created here because the breakpoint list is given it just below.
            Callback = new ProgramCallback(App);
            // Panel 0 stretches and shows a component's SCP GUID in ShowComponentHelp; panel 1
            // holds the state text from UpdateState, so the order of these two adds fixes those
            // indexes.
            StatusBar.Panels.Add(new StatusBarPanel { AutoSize = StatusBarPanelAutoSize.Spring });
            StatusBar.Panels.Add(new StatusBarPanel { AutoSize = StatusBarPanelAutoSize.Contents });
            BreakpointList.setUICallbackObjectHandler(Callback);
            // Docking runs in reverse of this order: the status bar takes the bottom edge first,
            // then the console and the side panes, and the filled canvas gets whatever space is
            // left.
            Controls.AddRange(new Control[] { Canvas, Palette, CompViewer, BreakpointList, Console, StatusBar });
            Menu = new MainMenu(new[] {
                Menu_("&File",
                    Item("&New", App.newProgram), Item("&Create New", App.createNewProgram),
                    Item("&Open...", OpenProgram), Item("&Save", App.saveProgram), Item("Save &As...", App.saveAsProgram),
                    Item("&Close", () => App.closeProgram(true)), Item("&Build EXE...", App.buildEXE),
                    Item("Program &Comment...", App.editProgramComment),
                    Item("Show Comment on &Load", () => App.toggleShowProgCommentOnLoad()),
                    Item("Program Se&ttings...", EditProgramSettings), Item("&Print...", PrintProgram), Item("E&xit", Close)),
                Menu_("&Run",
                    Item("&Run", () => App.runProgram()), Item("&Step", () => App.stepRunProgram()),
                    Item("&Continue", () => App.continueProgram()), Item("Continue S&tep", () => App.continueStepRunProgram()),
                    Item("T&erminate", () => App.terminateProgram()), Item("&Hard Terminate", App.hardTerminateProgram),
                    Item("Edit &Breakpoint...", App.editBreakpoint), Item("&Disable All Breakpoints", App.disableAllBreakpoints),
                    Item("De&lete All Breakpoints", App.deleteAllBreakpoints), Item("Command St&ack...", App.editCmdStack),
                    Item("Component &Arguments...", App.editCurCompArgs)),
                Menu_("&View",
                    Toggle("&Zoom", App.activateZoom), Toggle("&Pan", App.activatePan),
                    Item("Frame &All", App.frameAllComponents), Item("Frame &Selected", App.frameSelectedComponents),
                    Item("&Drag Refresh", () => App.toggleDragRefresh()), Item("Selected &Links Only", () => App.toggleDrawSelectedLinksOnly()),
                    Item("S&mart Link", () => App.toggleSmartLink()), Item("&Recompute Links", App.recomputeLinks),
                    Item("&Nest Components", App.nestComponents), Item("&Unnest Components", App.unNestComponents),
                    Item("Nesting Level &Up", App.incrementNestLevel), Item("Nesting Level D&own", App.decrementNestLevel),
                    Item("All Nesting Le&vels", () => App.setNestingLevel(App.getMaxNestingLevel())),
                    Item("Select &Component", () => App.selectComponent(true)), Item("S&earch Data Ports...", () => ShowSearchDialog())),
                Menu_("&Components",
                    Item("&Load SCP...", App.loadSCP), Item("&Run SCP IP", App.runSCPIP), Item("Re&fresh Palette", FillPalette)),
                Menu_("&Help",
                    Item("&Help", () => App.showHelp("")), Item("Help &Index", () => App.showHelpIndex("")),
                    Item("&About", () => MessageBox.Show(App.getAboutMessage(), Text)))
            });
            Palette.NodeMouseDoubleClick += (s, e) => AddComponent(e.Node);
            Palette.AfterSelect += (s, e) => ShowComponentHelp(e.Node);
            // Paint handlers run in the order they were added, so the engine draws the program
            // before the OpenGL scene is rendered.
            Canvas.Paint += (s, e) => App.drawProgram();
            Canvas.Paint += (s, e) => Ogl.renderScene();
            // Keeps the OpenGL viewport the same size as the canvas; the next handler then
            // repaints.
            Canvas.Resize += (s, e) => Ogl.resize(Canvas.Width, Canvas.Height);
            Canvas.Resize += (s, e) => Canvas.Invalidate();
            Canvas.MouseDown += (s, e) => Forward(MouseEvent(e.Button, AppManager.UI_LMOUSE_DOWN), e);
            Canvas.MouseUp += (s, e) => Forward(MouseEvent(e.Button, AppManager.UI_LMOUSE_UP), e);
            Canvas.MouseDoubleClick += (s, e) => Forward(MouseEvent(e.Button, AppManager.UI_LMOUSE_DCLK), e);
            // Moves send UI_TMOUSE whichever button is held.
            Canvas.MouseMove += (s, e) => Forward(AppManager.UI_TMOUSE, e);
            // KeyPreview lets the form see keys before the focused control; ForwardKey decides
            // which ones reach the engine.
            KeyDown += (s, e) => ForwardKey(AppManager.UI_KEY_DOWN, e);
            KeyUp += (s, e) => ForwardKey(AppManager.UI_KEY_UP, e);
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            App.setApplicationStartupPath(Application.StartupPath);
            // The app layer is initialized with the form's own handle before the other windows'
            // handles are passed in; each call to Handle allocates a new GCHandle.
            App.initializeAppLayer(Handle(this));
            App.setTextBoxIP(Handle(Console));
            App.setStatusBarIP(Handle(StatusBar));
            App.setAppCallbackObjectIP(Handle(Callback));
            App.setCompViewerIP(Handle(CompViewer));
            App.setBPListViewerIP(Handle(BreakpointList));
            App.initializeHelp();
            Ogl.open(Canvas.Handle);
            // The Resize handler only covers later size changes, so the viewport is sized once
            // here.
            Ogl.resize(Canvas.Width, Canvas.Height);
            FillPalette();
            UpdateState();
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            // Shutdown runs in this order; the handles are freed only after the app layer is
            // closed, so anything the engine was given stays valid until then.
            App.closeProgram(true);
            App.terminateHelp();
            Ogl.close();
            App.closeAppLayer();
            foreach (GCHandle handle in m_handles) handle.Free();
            m_handles.Clear();
            base.OnFormClosed(e);
        }

        /// <summary>The engine keeps what it is handed as GCHandles; they live until the window closes.</summary>
        private IntPtr Handle(object target)
        {
            // A normal GCHandle keeps the target from being collected; ToIntPtr gives the value
            // the engine receives and can turn back into the object.
            GCHandle handle = GCHandle.Alloc(target);
            m_handles.Add(handle);
            return GCHandle.ToIntPtr(handle);
        }

        private static MenuItem Menu_(string text, params MenuItem[] items) => new MenuItem(text, items);

        /// <summary>
        /// Exit closes, and so disposes, the form; the IsDisposed check stops UpdateState from
        /// touching disposed controls afterwards.
        /// </summary>
        private MenuItem Item(string text, Action action) => new MenuItem(text, (s, e) => { action(); if (!IsDisposed) UpdateState(); });

        private MenuItem Toggle(string text, Action<bool> action)
        {
            MenuItem item = new MenuItem(text);
            // The check mark is flipped first, so the action gets the new state: the first click
            // passes true, the second false.
            item.Click += (s, e) => { item.Checked = !item.Checked; action(item.Checked); };
            return item;
        }

        /// <summary>Shows the program's running and breakpoint state and refreshes the component viewer.</summary>
        public void UpdateState()
        {
            // The breakpoint test comes first, so a program stopped at a breakpoint shows that
            // text instead of "Running"; a modified running program shows "Running, modified".
            string state = App.programIsAtBreakpoint()
                ? string.Format("At breakpoint (pre-wait {0}, post-wait {1})", App.getCurrentCompPreWait(), App.getCurrentCompPostWait())
                : App.programIsRunning() ? "Running" : "Stopped";
            StatusBar.Panels[1].Text = state + (App.programIsModified() ? ", modified" : "");
            App.compViewerUpdate();
            Canvas.Invalidate();
        }

        private void OpenProgram()
        {
            using (OpenFileDialog dialog = new OpenFileDialog())
                if (dialog.ShowDialog(this) == DialogResult.OK) App.openProgram(dialog.FileName);
        }

        public void EditProgramSettings()
        {
            using (VP_ProgSettings dialog = new VP_ProgSettings())
            {
                dialog.setStartDir(App.getStartDir());
                dialog.setCommandLineArgs(App.getCommandLineArgs());
                dialog.ShowDialog(this);
                // The result is read from the dialog's own getDialogResult, and the engine's
                // settings are changed only on OK.
                if (dialog.getDialogResult() != DialogResult.OK) return;
                App.setStartDir(dialog.getStartDir());
                App.setCommandLineArgs(dialog.getCommandLineArgs());
            }
        }

        private void PrintProgram()
        {
            using (PrintDocument document = new PrintDocument())
            using (PrintDialog dialog = new PrintDialog { Document = document })
            {
                if (dialog.ShowDialog(this) != DialogResult.OK) return;
                // PrintPage is attached only after the user confirms; it never sets HasMorePages,
                // so Print produces one page.
                document.PrintPage += (s, e) =>
                {
                    // The HDC taken from the page's Graphics must be released before that Graphics
                    // is used again.
                    IntPtr hdc = e.Graphics.GetHdc();
                    // Left and top are passed as margin positions, right and bottom as distances
                    // from the page edge: a page 850 wide with MarginBounds.Right 750 gives 100.
                    App.printProgram(hdc, true, true, e.MarginBounds.Left, e.MarginBounds.Top,
                        e.PageBounds.Right - e.MarginBounds.Right, e.PageBounds.Bottom - e.MarginBounds.Bottom);
                    e.Graphics.ReleaseHdc(hdc);
                };
                document.Print();
            }
        }

        /// <summary>The search dialog's five events go to the matching AppManager functions.</summary>
        public VP_SearchDialog ShowSearchDialog()
        {
            if (m_searchDialog == null || m_searchDialog.IsDisposed)
            {
                VP_SearchDialog dialog = m_searchDialog = new VP_SearchDialog();
                // The engine gets this dialog's handle so search results are written into it; the
                // handle lives until the window closes.
                IntPtr dialogHandle = Handle(dialog);
                dialog.setEventHandler(evt =>
                {
                    switch (evt)
                    {
                        case "Search":
                            // The list is cleared first so each search shows only its own results.
                            dialog.clearList();
                            App.searchDataPortText(dialogHandle, dialog.getSearchString(), dialog.searchOnDataInPorts(), dialog.caseSensitive());
                            break;
                        case "Replace":
                            dialog.markSelectionReplaced(App.replaceDataPortText(dialog.getSelectedComponent(), dialog.getSelectedPort(),
                                dialog.getReplaceString(), dialog.getSearchString(), dialog.caseSensitive()));
                            // After a replace the selection moves on, so pressing Replace again
                            // steps through the results one at a time.
                            dialog.incrementSelectionIndex();
                            break;
                        case "ReplaceAll":
                            App.replaceAllDataPort(dialog.getReplaceString(), dialog.getSearchString(), dialog.caseSensitive());
                            break;
                        case "SelectComponent":
                            App.selectComponent(dialog.getSelectedComponent(), true);
                            break;
                        case "OpenDataPort":
                            App.openDataPortEditor(dialog.getSelectedComponent(), dialog.getSelectedPort(), dialog.searchOnDataInPorts());
                            break;
                    }
                });
            }
            m_searchDialog.Show(this);
            return m_searchDialog;
        }

        /// <summary>The palette: the dictionary's categories, each with its components and their services.</summary>
        public void FillPalette()
        {
            // BeginUpdate stops the tree from redrawing while it is cleared and rebuilt; EndUpdate
            // redraws it once.
            Palette.BeginUpdate();
            Palette.Nodes.Clear();
            for (int cat = 0; cat < App.getNumDictCat(); cat++)
            {
                TreeNode catNode = Palette.Nodes.Add(App.getDictCatName(cat));
                for (int comp = 0; comp < App.getNumDictCatComps(cat); comp++)
                {
                    TreeNode compNode = catNode.Nodes.Add(App.getDictCatCompDesc(cat, comp));
                    // Only component nodes get a [category, component] Tag; category and service
                    // nodes have none, which is how ShowComponentHelp and AddComponent skip them.
                    compNode.Tag = new[] { cat, comp };
                    for (int serv = 0; serv < App.getNumDictCompServices(cat, comp); serv++)
                        compNode.Nodes.Add(App.getDictCompServiceName(cat, comp, serv)).ToolTipText = App.getDictCompServiceDesc(cat, comp, serv);
                }
            }
            Palette.EndUpdate();
        }

        private void ShowComponentHelp(TreeNode node)
        {
            // Clicks on category or service nodes do nothing.
            if (!(node.Tag is int[] index)) return;
            StatusBar.Panels[0].Text = App.getDictCompSCPGuid(index[0], index[1]);
            App.writeToConsole(App.getDictCompHelpText(index[0], index[1]));
        }

        private void AddComponent(TreeNode node)
        {
            if (!(node.Tag is int[] index)) return;
            // The new component goes to the centre of the canvas, e.g. 400,300 on an 800 by 600
            // canvas, and the state is refreshed.
            App.addComponent(index[0], index[1], Canvas.Width / 2, Canvas.Height / 2);
            UpdateState();
        }

        private static int MouseEvent(MouseButtons button, int leftEvent)
        {
            // The engine's middle and right button codes lie 3 and 6 above the left ones: a
            // right-button down becomes UI_LMOUSE_DOWN + 6. Any other button is reported as the
            // left one.
            if (button == MouseButtons.Middle) return leftEvent + 3;
            if (button == MouseButtons.Right) return leftEvent + 6;
            return leftEvent;
        }

        private void Forward(int uiEvent, MouseEventArgs e)
        {
            // Modifier state comes from Control.ModifierKeys at the time of the event; mouse
            // events pass 0 as the key code.
            App.handleCallback(Canvas.Handle, uiEvent, 0, (ModifierKeys & Keys.Shift) != 0, (ModifierKeys & Keys.Control) != 0,
                (ModifierKeys & Keys.Alt) != 0, e.X, e.Y);
            // Moves are not followed by a repaint, so only presses, releases and double-clicks
            // redraw the canvas.
            if (uiEvent != AppManager.UI_TMOUSE) Canvas.Invalidate();
        }

        private void ForwardKey(int uiEvent, KeyEventArgs e)
        {
            // Keys typed into the console or the palette stay there and are not sent to the
            // engine.
            if (ActiveControl is TextBoxBase || ActiveControl is TreeView) return;
            // Key events carry no position, so 0,0 is passed.
            App.handleCallback(Canvas.Handle, uiEvent, (int)e.KeyCode, e.Shift, e.Control, e.Alt, 0, 0);
            Canvas.Invalidate();
        }

        // The canvas takes the keyboard focus when clicked, and keeps every key, arrows included, for the engine.
        private class CanvasPanel : Panel
        {
            /// <summary>
            /// Without the Selectable style, Focus would fail and the canvas would never become the
            /// active control.
            /// </summary>
            public CanvasPanel() { SetStyle(ControlStyles.Selectable, true); }
            /// <summary>
            /// Focus is taken before the base call, so mouse handlers already see the canvas
            /// focused.
            /// </summary>
            protected override void OnMouseDown(MouseEventArgs e) { Focus(); base.OnMouseDown(e); }
            /// <summary>
            /// Returning true makes arrows, Tab and the other navigation keys arrive as ordinary
            /// key events instead of moving focus.
            /// </summary>
            protected override bool IsInputKey(Keys keyData) => true;
        }
    }
}
