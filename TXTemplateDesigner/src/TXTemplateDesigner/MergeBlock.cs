using System.ComponentModel;
using TXTextControl;

namespace TXTemplateDesigner
{
    /// <summary>
    /// A merge block: the part of the document between the targets BlockStart_name and
    /// BlockEnd_name. Renaming the block renames both targets.
    /// </summary>
    public class MergeBlock
    {
        private string _name;
        private DocumentTarget _start;
        private DocumentTarget _end;

        public MergeBlock(string name, DocumentTarget start, DocumentTarget end)
        {
            _name = name;
            _start = start;
            _end = end;
        }

        [Description("The name of the merge block.")]
        [Category("Misc")]
        public string Name
        {
            get { return _name; }
            set
            {
                _name = value;
                _start.TargetName = "BlockStart_" + value;
                _end.TargetName = "BlockEnd_" + value;
            }
        }

        [Browsable(false)]
        public int ID
        {
            get { return _start.ID; }
        }

        [Browsable(false)]
        public DocumentTarget Start
        {
            get { return _start; }
        }

        [Browsable(false)]
        public DocumentTarget End
        {
            get { return _end; }
        }
    }

    /// <summary>
    /// A block as marked in the document: its name and the text positions of its start and end.
    /// </summary>
    public class MergeBlockMarker
    {
        public string Name { get; set; }
        public int Start { get; set; }
        public int End { get; set; }
    }
}
