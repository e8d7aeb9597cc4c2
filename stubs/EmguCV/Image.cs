// Stands in for Emgu.CV (not served here): Image(Of TColor, TDepth), the Bgr and Gray colours and
// Bitmap.ToImage as MIBELIA calls them, handing the pixel work on to OpenCvSharp4.
using System.Drawing;
using Cv = OpenCvSharp;

namespace Emgu.CV
{
    /// <summary>A colour type: how many channels a pixel has.</summary>
    public interface IColor
    {
        int Dimension { get; }
    }

    public class Image<TColor, TDepth> : CvArray where TColor : struct, IColor where TDepth : new()
    {
        private Mat _mat;
        private static int Channels => new TColor().Dimension;
        private static int Depth => Native.Depth(typeof(TDepth));

        internal Image(Cv.Mat m) { M = m; }

        public Image(string fileName)
        {
            using (var m = Native.Read(fileName, Channels == 1 ? CvEnum.ImreadModes.Grayscale : CvEnum.ImreadModes.Color, true))
                M = Native.Convert(m, Channels, Depth);
        }

        /// <summary>A black image.</summary>
        public Image(int width, int height) { M = new Cv.Mat(height, width, Cv.MatType.MakeType(Depth, Channels), Cv.Scalar.All(0)); }

        /// <summary>A Mat over the same pixels.</summary>
        public Mat Mat => _mat ?? (_mat = new Mat(M));
        public int Width => M.Cols;
        public int Height => M.Rows;

        public Image<TColor, TDepth> Copy(Rectangle rect)
        {
            using (var roi = new Cv.Mat(M, Roi(rect))) return new Image<TColor, TDepth>(roi.Clone());
        }

        /// <summary>The part of this image in rect, sharing its pixels: writing to it writes here.</summary>
        public Image<TColor, TDepth> GetSubRect(Rectangle rect) => new Image<TColor, TDepth>(new Cv.Mat(M, Roi(rect)));

        public void CopyTo(Image<TColor, TDepth> dest) => M.CopyTo(dest.M);

        public Image<TOtherColor, TOtherDepth> Convert<TOtherColor, TOtherDepth>() where TOtherColor : struct, IColor where TOtherDepth : new() =>
            new Image<TOtherColor, TOtherDepth>(Native.Convert(M, new TOtherColor().Dimension, Native.Depth(typeof(TOtherDepth))));

        public void Save(string fileName) => Native.Write(fileName, M);
        public Bitmap ToBitmap() => Native.ToBitmap(M);

        private static Cv.Rect Roi(Rectangle r) => new Cv.Rect(r.X, r.Y, r.Width, r.Height);
    }

    public static class BitmapExtension
    {
        public static Image<TColor, TDepth> ToImage<TColor, TDepth>(this Bitmap bitmap) where TColor : struct, IColor where TDepth : new()
        {
            using (var m = Native.FromBitmap(bitmap))
                return new Image<TColor, TDepth>(Native.Convert(m, new TColor().Dimension, Native.Depth(typeof(TDepth))));
        }
    }
}

namespace Emgu.CV.Structure
{
    public struct Bgr : IColor { public int Dimension => 3; }
    public struct Gray : IColor { public int Dimension => 1; }
}
