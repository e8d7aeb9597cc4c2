// Stands in for Emgu.CV (not served here): CvInvoke, StereoSGBM, Stitcher and the enums that
// MIBELIA calls, handed on to OpenCvSharp4. Imshow/WaitKey/DestroyAllWindows show the image in a
// plain WinForms Form instead of OpenCV's highgui: the linux-x64 runtime's highgui is GTK 3, and
// Mono's WinForms has GTK 2 loaded, so highgui fails there ("GTK2/GTK3 libraries conflict").
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Emgu.CV.CvEnum;
using Cv = OpenCvSharp;

namespace Emgu.CV
{
    public static class CvInvoke
    {
        private static readonly Dictionary<string, Form> Windows = new Dictionary<string, Form>();
        private static int _key = -1;

        /// <summary>OpenCV's imread: an empty Mat when the file cannot be read.</summary>
        public static Mat Imread(string filename, ImreadModes loadType) => new Mat(Native.Read(filename, loadType, false));

        public static void Undistort(CvArray src, CvArray dst, CvArray cameraMatrix, CvArray distortionCoeffs) =>
            Cv.Cv2.Undistort(src.M, dst.M, cameraMatrix.M, distortionCoeffs.M);

        public static double Threshold(CvArray src, CvArray dst, double threshold, double maxValue, ThresholdType thresholdType) =>
            Cv.Cv2.Threshold(src.M, dst.M, threshold, maxValue, (Cv.ThresholdTypes)thresholdType);

        /// <summary>Shows the image in the window of that name, made on first use.</summary>
        public static void Imshow(string name, CvArray image)
        {
            if (!Windows.TryGetValue(name, out var form) || form.IsDisposed)
            {
                form = new Form { Text = name, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, KeyPreview = true };
                form.Controls.Add(new PictureBox { SizeMode = PictureBoxSizeMode.AutoSize });
                form.KeyPress += (s, e) => _key = e.KeyChar;
                Windows[name] = form;
            }
            var box = (PictureBox)form.Controls[0];
            var old = box.Image;
            box.Image = Native.ToBitmap(image.M);
            old?.Dispose();
            form.Show();
        }

        /// <summary>Waits for a key typed in a shown window: up to delay ms, or with delay 0 while any
        /// such window is open. Answers the key's character code, or -1 when none came.</summary>
        public static int WaitKey(int delay)
        {
            _key = -1;
            var watch = Stopwatch.StartNew();
            while (_key < 0 && (delay > 0 ? watch.ElapsedMilliseconds < delay : Windows.Values.Any(f => !f.IsDisposed && f.Visible)))
            {
                Application.DoEvents();
                Thread.Sleep(10);
            }
            return _key;
        }

        public static void DestroyAllWindows()
        {
            foreach (var form in Windows.Values) form.Dispose();
            Windows.Clear();
        }
    }

    public class StereoSGBM
    {
        private readonly Cv.StereoSGBM _matcher;

        public StereoSGBM(int minDisparity, int numDisparities, int blockSize, int p1, int p2, int disp12MaxDiff,
                          int preFilterCap, int uniquenessRatio, int speckleWindowSize, int speckleRange)
        {
            _matcher = Cv.StereoSGBM.Create(minDisparity, numDisparities, blockSize, p1, p2, disp12MaxDiff,
                                            preFilterCap, uniquenessRatio, speckleWindowSize, speckleRange, Cv.StereoSGBMMode.SGBM);
        }

        public void Compute(CvArray left, CvArray right, CvArray disparity) => _matcher.Compute(left.M, right.M, disparity.M);
    }
}

namespace Emgu.CV.Stitching
{
    public class Stitcher
    {
        public enum Mode { Panorama = 0 }
        /// <summary>OpenCV's stitching results.</summary>
        public enum Status { Ok = 0, ErrNeedMoreImgs = 1, ErrHomographyEstFail = 2, ErrCameraParamsAdjustFail = 3 }

        private readonly Cv.Stitcher _stitcher;

        public Stitcher(Mode mode) { _stitcher = Cv.Stitcher.Create((Cv.Stitcher.Mode)mode); }

        public Status Stitch(Util.VectorOfMat images, Mat pano) => (Status)_stitcher.Stitch(images.Items.Select(m => m.M), pano.M);
    }
}

namespace Emgu.CV.CvEnum
{
    public enum ImreadModes { Grayscale = 0, Color = 1 }
    public enum ThresholdType { Binary = 0 }
}
