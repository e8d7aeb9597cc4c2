// Stands in for Emgu.CV (not served here): Mat, Matrix(Of T) and VectorOfMat as MIBELIA calls
// them. Each array is a thin shell over an OpenCvSharp4 Mat, which does the real work (JPEG files
// excepted: see Native.Read).
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using Cv = OpenCvSharp;

namespace Emgu.CV
{
    /// <summary>What every array here shares: the OpenCvSharp Mat that holds its data.</summary>
    public abstract class CvArray : IDisposable
    {
        internal Cv.Mat M;
        public void Dispose() => M?.Dispose();
    }

    public class Mat : CvArray
    {
        public Mat() { M = new Cv.Mat(); }
        public Mat(string fileName, CvEnum.ImreadModes loadType) { M = Native.Read(fileName, loadType, true); }
        internal Mat(Cv.Mat m) { M = m; }

        public int Width => M.Cols;
        public int Height => M.Rows;
        public void Save(string fileName) => Native.Write(fileName, M);
        public Bitmap ToBitmap() => Native.ToBitmap(M);

        /// <summary>The elements as a .NET array of the element type: with jagged True one index per
        /// dimension ([row, col] for one channel, [row, col, channel] for more), else all in a row.</summary>
        public Array GetData(bool jagged)
        {
            Type t = new[] { typeof(byte), typeof(sbyte), typeof(ushort), typeof(short), typeof(int), typeof(float), typeof(double) }[M.Depth()];
            int ch = M.Channels(), n = M.Rows * M.Cols * ch;
            Array a = !jagged ? Array.CreateInstance(t, n)
                : ch == 1 ? Array.CreateInstance(t, M.Rows, M.Cols) : Array.CreateInstance(t, M.Rows, M.Cols, ch);
            using (var c = M.Clone())
            {
                var bytes = new byte[n * Marshal.SizeOf(t)];
                Marshal.Copy(c.Data, bytes, 0, bytes.Length);
                Buffer.BlockCopy(bytes, 0, a, 0, bytes.Length);
            }
            return a;
        }
    }

    public class Matrix<T> : CvArray where T : struct
    {
        public Matrix(int rows, int cols) { M = new Cv.Mat(rows, cols, Cv.MatType.MakeType(Native.Depth(typeof(T)), 1), Cv.Scalar.All(0)); }

        public T this[int row, int col]
        {
            get => M.Get<T>(row, col);
            set => M.Set(row, col, value);
        }
    }

    /// <summary>Conversions shared by the arrays: element types, file names, bitmaps.</summary>
    internal static class Native
    {
        internal static int Depth(Type t) =>
            t == typeof(byte) ? Cv.MatType.CV_8U : t == typeof(double) ? Cv.MatType.CV_64F
            : throw new NotSupportedException("Element type " + t.Name + " is not supported.");

        // The callers build Windows paths; OpenCV opens files natively, where MONO_IOMAP does not reach.
        internal static string FilePath(string f) => Path.DirectorySeparatorChar == '/' ? f.Replace('\\', '/') : f;

        // JPEG files go through System.Drawing: the OpenCV runtime carries its own libjpeg, whose names
        // clash with the one libgdiplus (WinForms) has loaded, so there OpenCV reads no JPEG and crashes
        // writing one. Other formats are read and written by OpenCV.
        internal static Cv.Mat Read(string fileName, CvEnum.ImreadModes mode, bool mustRead)
        {
            string path = FilePath(fileName);
            Cv.Mat m;
            if (IsJpeg(path))
                using (var bmp = new Bitmap(path))
                using (var bgr = FromBitmap(bmp)) m = Convert(bgr, mode == CvEnum.ImreadModes.Grayscale ? 1 : 3, Cv.MatType.CV_8U);
            else m = Cv.Cv2.ImRead(path, (Cv.ImreadModes)mode);
            if (mustRead && m.Empty()) { m.Dispose(); throw new ArgumentException("Unable to read image file " + fileName); }
            return m;
        }

        private static bool IsJpeg(string path)
        {
            if (!File.Exists(path)) return false;
            using (var f = File.OpenRead(path)) return f.ReadByte() == 0xFF && f.ReadByte() == 0xD8;
        }

        internal static void Write(string fileName, Cv.Mat m)
        {
            string path = FilePath(fileName), ext = Path.GetExtension(path).ToLowerInvariant();
            if (ext == ".jpg" || ext == ".jpeg" || ext == ".jpe")
            {
                if (m.Empty()) throw new IOException("Unable to save an empty image to " + fileName);
                var jpeg = ImageCodecInfo.GetImageEncoders().First(c => c.FormatID == ImageFormat.Jpeg.Guid);
                using (var q = new EncoderParameters(1))
                using (var bmp = ToBitmap(m))
                {
                    q.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 95L); // OpenCV's default
                    bmp.Save(path, jpeg, q);
                }
            }
            else if (!Cv.Cv2.ImWrite(path, m)) throw new IOException("Unable to save image file " + fileName);
        }

        /// <summary>A copy with ch channels (1 or 3) of the given depth.</summary>
        internal static Cv.Mat Convert(Cv.Mat src, int ch, int depth)
        {
            int c = src.Channels();
            var dst = new Cv.Mat();
            if (c == ch) src.CopyTo(dst);
            else Cv.Cv2.CvtColor(src, dst, ch == 1 ? (c == 4 ? Cv.ColorConversionCodes.BGRA2GRAY : Cv.ColorConversionCodes.BGR2GRAY)
                                                  : (c == 1 ? Cv.ColorConversionCodes.GRAY2BGR : Cv.ColorConversionCodes.BGRA2BGR));
            if (dst.Depth() != depth) dst.ConvertTo(dst, Cv.MatType.MakeType(depth, ch));
            return dst;
        }

        internal static Cv.Mat FromBitmap(Bitmap b)
        {
            var m = new Cv.Mat(b.Height, b.Width, Cv.MatType.CV_8UC3);
            var d = b.LockBits(new Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb);
            try
            {
                var row = new byte[b.Width * 3];
                for (int y = 0; y < b.Height; y++)
                {
                    Marshal.Copy(d.Scan0 + y * d.Stride, row, 0, row.Length);
                    Marshal.Copy(row, 0, m.Ptr(y), row.Length);
                }
            }
            finally { b.UnlockBits(d); }
            return m;
        }

        /// <summary>A 24-bit bitmap of the array; other depths are scaled as OpenCV's imshow shows them
        /// (16-bit divided by 256, floating point times 255).</summary>
        internal static Bitmap ToBitmap(Cv.Mat src)
        {
            int depth = src.Depth();
            double scale = depth == 2 || depth == 3 ? 1 / 256.0 : depth >= 5 ? 255 : 1;
            using (var m8 = new Cv.Mat())
            {
                src.ConvertTo(m8, Cv.MatType.MakeType(Cv.MatType.CV_8U, src.Channels()), scale);
                using (var m = Convert(m8, 3, Cv.MatType.CV_8U))
                {
                    int rows = m.Rows, cols = m.Cols;
                    var b = new Bitmap(cols, rows, PixelFormat.Format24bppRgb);
                    var d = b.LockBits(new Rectangle(0, 0, cols, rows), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb);
                    try
                    {
                        var row = new byte[cols * 3];
                        for (int y = 0; y < rows; y++)
                        {
                            Marshal.Copy(m.Ptr(y), row, 0, row.Length);
                            Marshal.Copy(row, 0, d.Scan0 + y * d.Stride, row.Length);
                        }
                    }
                    finally { b.UnlockBits(d); }
                    return b;
                }
            }
        }
    }
}

namespace Emgu.CV.Util
{
    public class VectorOfMat
    {
        internal readonly Mat[] Items;
        public VectorOfMat(params Mat[] values) { Items = values; }
    }
}
