// Stand-in for the outside word-processing control's images (namespace TXTextControl): an image
// is a picture shown as a child of the control at its place, with its own size.
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace TXTextControl
{
    public class Image
    {
        internal readonly PictureBox Box = new PictureBox();

        internal Image(System.Drawing.Image picture)
        {
            Box.Image = picture;
            Box.SizeMode = PictureBoxSizeMode.StretchImage;
            Box.Size = picture.Size;
        }

        public Size Size
        {
            get { return Box.Size; }
            set { Box.Size = value; }
        }

        public Point Location
        {
            get { return Box.Location; }
            set { Box.Location = value; }
        }
    }

    public class ImageCollection : IEnumerable
    {
        private readonly TextControl owner;
        internal readonly List<Image> Items = new List<Image>();
        internal Image Selected;

        internal ImageCollection(TextControl owner)
        {
            this.owner = owner;
        }

        public int Count
        {
            get { return Items.Count; }
        }

        /// <summary>Asks for a picture file and puts the image at the input position.</summary>
        public bool Add()
        {
            using (OpenFileDialog dialog = new OpenFileDialog())
            {
                dialog.Filter = "Images (*.png;*.jpg;*.gif;*.bmp)|*.png;*.jpg;*.gif;*.bmp|All files (*.*)|*.*";
                if (dialog.ShowDialog() != DialogResult.OK) return false;
                Image image = new Image(System.Drawing.Image.FromFile(dialog.FileName));
                image.Location = owner.GetPositionFromCharIndex(owner.SelectionStart);
                Add(image);
                Selected = image;
                owner.OnChanged();
                return true;
            }
        }

        /// <summary>Shows the image at its place; a click selects it.</summary>
        internal void Add(Image image)
        {
            Items.Add(image);
            owner.Controls.Add(image.Box);
            image.Box.Click += delegate { Selected = image; };
            image.Box.MouseUp += delegate(object sender, MouseEventArgs e)
            {
                Selected = image;
                if (e.Button == MouseButtons.Right) owner.OnImageRightClicked(new ImageEventArgs(image));
            };
        }

        internal void Clear()
        {
            foreach (Image image in Items) owner.Controls.Remove(image.Box);
            Items.Clear();
            Selected = null;
        }

        /// <summary>The selected image, or null.</summary>
        public Image GetItem()
        {
            return Selected;
        }

        public IEnumerator GetEnumerator()
        {
            return Items.GetEnumerator();
        }
    }
}
