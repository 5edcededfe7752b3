using System;
using System.Windows.Forms;
using AppWrapper;

namespace VisualProgrammer
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new MainForm());
        }
    }

    /// <summary>
    /// The program's callback object: the engine gets it as the app callback object, and the
    /// breakpoint list reports its actions to it; those go to the matching AppManager functions.
    /// </summary>
    public class ProgramCallback : UICallbackObject
    {
        private readonly AppManager m_app;

        public ProgramCallback(AppManager app)
        {
            m_app = app;
        }

        public override void message(string messageName)
        {
            if (messageName == "DisableAllBreakpoints") m_app.disableAllBreakpoints();
            else if (messageName == "DeleteAllBreakpoints") m_app.deleteAllBreakpoints();
        }

        /// <summary>A named component's breakpoint is edited by selecting the component and opening its breakpoint editor.</summary>
        public override void message(string messageName, string strArg)
        {
            switch (messageName)
            {
                case "ComponentSelected":
                    m_app.selectComponent(strArg, true);
                    break;
                case "DisableBreakpoint":
                case "EnableBreakpoint":
                case "DeleteBreakpoint":
                    m_app.selectComponent(strArg, false);
                    m_app.editBreakpoint();
                    break;
            }
        }
    }
}
