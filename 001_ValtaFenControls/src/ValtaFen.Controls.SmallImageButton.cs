/*
 * A small WinForms button that paints itself and shows a darker face while a mouse button is held
 * down over it. Mouse down and up set the pushed flag and repaint. Painting fills the face by that
 * flag, centres the image (or the pushed image while pushed) with its top-left pixel colour made
 * transparent, then adds an optional black border. All of this is drawn into an offscreen bitmap
 * that is kept between paints and then copied to the screen in one call.
 */
using System.Windows.Forms;
using System.Drawing;

namespace ValtaFen.Controls
{
    public class SmallImageButton : Control
    {
        private bool FShowBorder;
        private Image image;
        private Image pushedimage;

        public SmallImageButton()
        {
            FShowBorder = true;
            bPushed = false;
            // The default size is 21 by 21 pixels, which the border and centring arithmetic below
            // work from.
            this.Size = new Size(21, 21);

        }

        public Image Image 
        {
            get { return image; }
            set { image = value; }
        }

        public bool ShowBorder
        {
            get { return FShowBorder; }
            set { FShowBorder = value; this.Invalidate(); }
        }

        public Image PushedImage 
        {
            get { return pushedimage; }
            set { pushedimage = value; }
        }


        
        protected override void OnPaint(PaintEventArgs e)
        {
            // This paint routine is double-buffered; the buffer follows the control's size.
            if (m_bmpOffscreen != null && m_bmpOffscreen.Size != this.ClientSize)
            {
                // The old buffer is disposed before being replaced, so a resize does not leave the
                // previous bitmap alive.
                m_bmpOffscreen.Dispose();
                m_bmpOffscreen = null;
            }
            if(m_bmpOffscreen == null)
                 m_bmpOffscreen = new Bitmap(this.ClientSize.Width, this.ClientSize.Height);

            Graphics g = Graphics.FromImage(m_bmpOffscreen);

            // Fill the area with the back color.
            g.Clear(this.BackColor);
            

            // Draw the face of the button.
            
            Brush bobj;
  
            if (!bPushed)
            {
                bobj = new SolidBrush(SystemColors.Control);
            }
            else
            {
                bobj = new SolidBrush(SystemColors.ControlDarkDark);
            }
            g.FillRectangle(bobj, this.ClientRectangle);
            bobj.Dispose();
            

            int x, y;
            Rectangle rectImage;

            System.Drawing.Imaging.ImageAttributes ImgAtt; 
            
            if (image != null)
            {
                // Integer centring: a 16-pixel image in a 21-pixel control gives (21-16)/2 = 2; an
                // image larger than the control gets a negative offset and is clipped.
                x = (this.Width -image.Width) / 2;
                y = (this.Height -image.Height) / 2;
  
                if (!bPushed)
                {
                    rectImage = new Rectangle(x,y, image.Width, image.Height);
                }
                else
                {
                    rectImage = new Rectangle(x, y, image.Width, image.Height);
                }
   
                ImgAtt =new System.Drawing.Imaging.ImageAttributes();
                
                // PushedImage is drawn only inside the Image check, and it is drawn into the
                // rectangle sized from Image.
                if (bPushed && pushedimage != null)
                {
                    // Lower and upper key are the same colour, so only pixels exactly matching the
                    // corner pixel become transparent.
                    Color key = BackgroundImageColor(pushedimage);
                    ImgAtt.SetColorKey(key, key);
                    g.DrawImage(pushedimage,rectImage,0,0,pushedimage.Width,pushedimage.Height, GraphicsUnit.Pixel, ImgAtt);       
                }
                else
                {
                    Color key = BackgroundImageColor(image);
                    ImgAtt.SetColorKey(key, key);
                    g.DrawImage(image,rectImage,0,0,image.Width,image.Height, GraphicsUnit.Pixel, ImgAtt);   
                } 
                ImgAtt.Dispose();
                
            }

            // Draw in borders.
            if (ShowBorder)
            {

                Rectangle tRect= this.ClientRectangle;
                // DrawRectangle with a 1-pixel pen covers Width+1 pixels, so shrinking by one
                // keeps the right and bottom edges inside; 21 by 21 gives a 20 by 20 rectangle
                // spanning pixels 0 to 20.
                tRect.Width -=1;
                tRect.Height -=1;
                using (Pen pen = new Pen(Color.Black))
                    g.DrawRectangle(pen, tRect);
            }
            g.Dispose();

            // Draw the whole bitmap to the screen.
            e.Graphics.DrawImage(m_bmpOffscreen, 0, 0);

            base.OnPaint(e);
        }
        /// <summary>
        /// Left empty because OnPaint covers the whole client area, so erasing first would only add
        /// a visible flash.
        /// </summary>
        protected override void OnPaintBackground(PaintEventArgs e)
        {
           
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            // Any mouse button sets the pushed state; releasing it clears the state and repaints.
            bPushed = true;
            this.Invalidate();
            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            bPushed = false;
            this.Invalidate();
            base.OnMouseUp(e);
        }

        private Color BackgroundImageColor(Image image)
        {
            // The image is copied into a Bitmap so GetPixel can read it, and the copy is disposed
            // once the corner pixel is read.
            using (Bitmap img = new Bitmap(image))
                return img.GetPixel(0,0);
            
        }

        private bool bPushed;
        private Bitmap m_bmpOffscreen;
    
    }
}
