// The My.MyProject members that the converted code of this part calls (My.MyProject.Application.Info),
// as Visual Basic gives them to a VB project; a C# project has to declare them itself.
using Microsoft.VisualBasic.ApplicationServices;

namespace packingslip.My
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

namespace packingslip.My.Resources
{
    /// <summary>
    /// The part's resources: the menu icons and the loading picture of the slip screen. The images
    /// did not ship with the part; a picture that is not embedded reads as null, and the menu items
    /// and the progress panel then show none.
    /// </summary>
    internal static class Resources
    {
        internal static readonly System.Drawing.Bitmap table_align_columns_16x16 = null;
        internal static readonly System.Drawing.Bitmap table_align_rows_16x16 = null;
        internal static readonly System.Drawing.Bitmap delete_16x16 = null;
        internal static readonly System.Drawing.Bitmap support1__edit__16x16 = null;
        internal static readonly System.Drawing.Bitmap refresh_16x16 = null;
        internal static readonly System.Drawing.Bitmap table_merge_cells_16x161 = null;
        internal static readonly System.Drawing.Bitmap comment1__edit__16x161 = null;
        internal static readonly System.Drawing.Bitmap comment1__add__16x16 = null;
        internal static readonly System.Drawing.Bitmap i_animated_loading_32_2 = null;
    }
}
