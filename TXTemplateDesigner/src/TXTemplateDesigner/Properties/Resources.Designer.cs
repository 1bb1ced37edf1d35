//------------------------------------------------------------------------------
// Strongly typed access to Properties/Resources.resx: the toolbar and menu images (blank
// placeholders).
//------------------------------------------------------------------------------
using System.Drawing;
using System.Globalization;
using System.Resources;

namespace TXTemplateDesigner.Properties
{
    internal class Resources
    {
        private static ResourceManager resourceMan;
        private static CultureInfo resourceCulture;

        internal static ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new ResourceManager("TXTemplateDesigner.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        internal static CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static Bitmap add { get { return (Bitmap)ResourceManager.GetObject("add", resourceCulture); } }
        internal static Bitmap arrow_redo { get { return (Bitmap)ResourceManager.GetObject("arrow_redo", resourceCulture); } }
        internal static Bitmap arrow_undo { get { return (Bitmap)ResourceManager.GetObject("arrow_undo", resourceCulture); } }
        internal static Bitmap cut { get { return (Bitmap)ResourceManager.GetObject("cut", resourceCulture); } }
        internal static Bitmap database_add { get { return (Bitmap)ResourceManager.GetObject("database_add", resourceCulture); } }
        internal static Bitmap database_delete { get { return (Bitmap)ResourceManager.GetObject("database_delete", resourceCulture); } }
        internal static Bitmap delete { get { return (Bitmap)ResourceManager.GetObject("delete", resourceCulture); } }
        internal static Bitmap disk { get { return (Bitmap)ResourceManager.GetObject("disk", resourceCulture); } }
        internal static Bitmap door_out { get { return (Bitmap)ResourceManager.GetObject("door_out", resourceCulture); } }
        internal static Bitmap find { get { return (Bitmap)ResourceManager.GetObject("find", resourceCulture); } }
        internal static Bitmap folder_page_white { get { return (Bitmap)ResourceManager.GetObject("folder_page_white", resourceCulture); } }
        internal static Bitmap font { get { return (Bitmap)ResourceManager.GetObject("font", resourceCulture); } }
        internal static Bitmap help { get { return (Bitmap)ResourceManager.GetObject("help", resourceCulture); } }
        internal static Bitmap image { get { return (Bitmap)ResourceManager.GetObject("image", resourceCulture); } }
        internal static Bitmap image_add { get { return (Bitmap)ResourceManager.GetObject("image_add", resourceCulture); } }
        internal static Bitmap page_white { get { return (Bitmap)ResourceManager.GetObject("page_white", resourceCulture); } }
        internal static Bitmap page_white_copy { get { return (Bitmap)ResourceManager.GetObject("page_white_copy", resourceCulture); } }
        internal static Bitmap page_white_magnify { get { return (Bitmap)ResourceManager.GetObject("page_white_magnify", resourceCulture); } }
        internal static Bitmap page_white_paste { get { return (Bitmap)ResourceManager.GetObject("page_white_paste", resourceCulture); } }
        internal static Bitmap page_white_wrench { get { return (Bitmap)ResourceManager.GetObject("page_white_wrench", resourceCulture); } }
        internal static Bitmap printer { get { return (Bitmap)ResourceManager.GetObject("printer", resourceCulture); } }
        internal static Bitmap style { get { return (Bitmap)ResourceManager.GetObject("style", resourceCulture); } }
        internal static Bitmap table { get { return (Bitmap)ResourceManager.GetObject("table", resourceCulture); } }
        internal static Bitmap table_add { get { return (Bitmap)ResourceManager.GetObject("table_add", resourceCulture); } }
        internal static Bitmap table_col_delete { get { return (Bitmap)ResourceManager.GetObject("table_col_delete", resourceCulture); } }
        internal static Bitmap table_col_insert_left { get { return (Bitmap)ResourceManager.GetObject("table_col_insert_left", resourceCulture); } }
        internal static Bitmap table_col_insert_right { get { return (Bitmap)ResourceManager.GetObject("table_col_insert_right", resourceCulture); } }
        internal static Bitmap table_delete { get { return (Bitmap)ResourceManager.GetObject("table_delete", resourceCulture); } }
        internal static Bitmap table_relationship { get { return (Bitmap)ResourceManager.GetObject("table_relationship", resourceCulture); } }
        internal static Bitmap table_row_delete { get { return (Bitmap)ResourceManager.GetObject("table_row_delete", resourceCulture); } }
        internal static Bitmap table_row_insert_above { get { return (Bitmap)ResourceManager.GetObject("table_row_insert_above", resourceCulture); } }
        internal static Bitmap table_row_insert_below { get { return (Bitmap)ResourceManager.GetObject("table_row_insert_below", resourceCulture); } }
        internal static Bitmap tag { get { return (Bitmap)ResourceManager.GetObject("tag", resourceCulture); } }
        internal static Bitmap text_indent { get { return (Bitmap)ResourceManager.GetObject("text_indent", resourceCulture); } }
        internal static Bitmap text_indent_remove { get { return (Bitmap)ResourceManager.GetObject("text_indent_remove", resourceCulture); } }
        internal static Bitmap text_list_bullets { get { return (Bitmap)ResourceManager.GetObject("text_list_bullets", resourceCulture); } }
        internal static Bitmap textfield { get { return (Bitmap)ResourceManager.GetObject("textfield", resourceCulture); } }
        internal static Bitmap textfield_add { get { return (Bitmap)ResourceManager.GetObject("textfield_add", resourceCulture); } }
        internal static Bitmap textfield_delete { get { return (Bitmap)ResourceManager.GetObject("textfield_delete", resourceCulture); } }
        internal static Bitmap textframe { get { return (Bitmap)ResourceManager.GetObject("textframe", resourceCulture); } }
        internal static Bitmap textframe_add { get { return (Bitmap)ResourceManager.GetObject("textframe_add", resourceCulture); } }
        internal static Bitmap zoom { get { return (Bitmap)ResourceManager.GetObject("zoom", resourceCulture); } }
    }
}
