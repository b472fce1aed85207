// The My.MyProject members that the converted code of this part calls (My.MyProject.Application.Info),
// as Visual Basic gives them to a VB project; a C# project has to declare them itself.
using Microsoft.VisualBasic.ApplicationServices;

namespace GARRETRA.Retail.My
{
    internal static class MyProject
    {
        private static readonly ApplicationBase _application = new ApplicationBase();

        /// <summary>The running program: Info reads the title, version and folder of the entry assembly.</summary>
        internal static ApplicationBase Application
        {
            get { return _application; }
        }
    }
}
