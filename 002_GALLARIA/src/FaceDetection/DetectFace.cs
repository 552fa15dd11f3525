/*
 * Crops a face or an ID-card region out of a photo using Emgu CV, which wraps OpenCV. Detect finds
 * faces in a grayscale copy, cuts a fixed 220x310 box around the leftmost face and scales it to
 * 138x177. Expand finds near-vertical and near-horizontal Hough line segments on Canny edges and
 * crops to the box they enclose. If the lines do not give a plausible box, Expand returns the
 * whole image. Both methods turn OpenCL off before they run. Detect writes its timing into the
 * shared static detectionTime, so calls from several threads overwrite each other's value.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using Emgu.CV;
using Emgu.CV.Structure;

namespace FaceDetection
{
    public static class DetectFace
    {
        /// <summary>
        /// This is a relative path, so the cascade XML is looked up from the process's current
        /// directory each time Detect runs.
        /// </summary>
        private static string faceFileName = "haarcascade_frontalface_default.xml";
        /// <summary>
        /// Holds the milliseconds of the last Detect pass. It is reset to 0 at the start and stays
        /// 0 if the pass throws.
        /// </summary>
        private static long detectionTime = 0;

        /// <summary>
        /// Returns a 138x177 bitmap of the leftmost face whose X is below 500, or null when there
        /// is no such face or anything throws. The caller's image is disposed here, so the caller
        /// must not use it afterwards.
        /// </summary>
        public static Image Detect(Image image)
        {
            try
            {
                detectionTime = 0;
                Stopwatch watch;
                Bitmap result = null;
                // This is the upper bound on a face's X. Each accepted face lowers it to that
                // face's X, so only faces further left can replace the result.
                int maxWidth = 500;
                using (Image<Bgr, byte> imageCV = new Image<Bgr, byte>((Bitmap)image))
                {
                    // OpenCL is switched off globally in CvInvoke, which also affects any other
                    // Emgu CV code in the process.
                    CvInvoke.UseOpenCL = false;
                    using (CascadeClassifier face = new CascadeClassifier(faceFileName))
                    {
                        // Timing starts after the cascade file is loaded, so the load time is not
                        // counted.
                        watch = Stopwatch.StartNew();

                        // imageCV already holds its own copy of the pixels, so the source image
                        // can be released here.
                        image.Dispose();
                        if (imageCV != null)
                        {
                            using (Image<Gray, Byte> gray = imageCV.Convert<Gray, Byte>())
                            {
                                // The scale factor is 1.3 and the minimum neighbours is 2. Faces
                                // smaller than 120x120 are skipped, and a maximum size of 0x0 puts
                                // no upper limit on size.
                                Rectangle[] facesDetected = face.DetectMultiScale(
                                   gray,
                                   1.3,
                                   2,
                                   new System.Drawing.Size(120, 120),
                                   new Size(0, 0));

                                if (facesDetected.Length > 0)
                                {
                                    foreach (Rectangle f in facesDetected)
                                    {
                                        // The fixed 220x310 box is centred on the face. For
                                        // example, a 140x140 face at (100, 200) gives Xpos = 100 -
                                        // 40 = 60 and Ypos = 200 - 85 = 115.
                                        int Xpos = f.X - (220 - f.Width) / 2;
                                        int Ypos = f.Y - (310 - f.Height) / 2;
                                        int Width = 220;
                                        int Hi = 310;
                                        // Setting the ROI makes Clone copy only that box. Each
                                        // face sets it again, so earlier boxes do not carry over.
                                        imageCV.ROI = new Rectangle(Xpos, Ypos, Width, Hi);
                                        Image<Bgr, byte> dest = imageCV.Clone();
                                        // Faces at X = 600, 300, 150 and 200 play out as follows:
                                        // 600 is rejected, 300 is kept, 150 replaces it and 200 is
                                        // rejected. The result is the face at 150.
                                        if (f.X < maxWidth)
                                        {
                                            dest = dest.Resize(138, 177, Emgu.CV.CvEnum.Inter.Linear);
                                            result = dest.ToBitmap();
                                            maxWidth = f.X;
                                        }
                                    }
                                }
                            }
                        }
                        watch.Stop();
                    }

                    // The stopwatch stops inside the classifier's using block, so the recorded
                    // time covers only the conversion and detection.
                    detectionTime = watch.ElapsedMilliseconds;
                    if (result != null)
                        return result;
                    else
                        return null;
                }
            }
            catch (Exception e)
            {
                // Any failure, such as a bad cascade file or an image that is not a Bitmap, ends
                // in null with no detail kept.
                e.ToString();
                return null;
            }
        }

        /// <summary>
        /// Crops to an ID-card-like rectangle found from straight edges. It expects a card about
        /// 575 wide and 370 high in pixels. The caller keeps ownership of image, which is copied
        /// and not disposed.
        /// </summary>
        public static Image Expand(Image image)
        {
            CvInvoke.UseOpenCL = false;

            Image<Bgr, byte> imageCV = new Image<Bgr, byte>(new Bitmap(image));

            Image<Gray, byte> gray = imageCV.Convert<Gray, byte>();

            //Convert the image to grayscale
            UMat uimage1 = new UMat();
            CvInvoke.CvtColor(imageCV, uimage1, Emgu.CV.CvEnum.ColorConversion.Bgr2Gray);

            //Edge of ID card
            UMat cannyEdges = new UMat();
            double cannyThreshold = 200.0;
            double cannyThresholdLinking = 90;
            // Canny uses 200 as the high threshold and 90 as the linking threshold.
            CvInvoke.Canny(uimage1, cannyEdges, cannyThreshold, cannyThresholdLinking);

            LineSegment2D[] lines = CvInvoke.HoughLinesP(
             cannyEdges,
             1, //Distance resolution in pixel-related units
             Math.PI / 180.0, //Angle resolution measured in radians.
             100, //threshold
             80, //min line length
             10); //max line gap

            Image<Bgr, byte> imageCanny = imageCV.CopyBlank();

            // These start at opposite extremes so that the first matching line sets each bound.
            // Any value still at its start value is treated as "no line found" further down.
            int imageCVMinWidth = imageCV.Width;
            int imageCVMaxWidth = 0;
            int imageCVMinHeight = imageCV.Height;
            int imageCVMaxHeight = 0;

            List<LineSegment2D> filteredLine = new List<LineSegment2D>();
            // These are the expected card height and width in pixels. Both are used with a
            // 30-pixel slack.
            int nOfHorizontalLinesMin = 370;
            int nOfVerticalLinesMin = 575;

            // The modulo pairs the last segment with the first. An empty line array skips the
            // loop, so there is no division by zero.
            for (int i = 0; i < lines.Length; i++)
            {
                double interiorAngle = Math.Abs(lines[(i + 1) % lines.Length].GetExteriorAngleDegree(lines[i]));

                if (interiorAngle > (90 - 10) || interiorAngle < (90 + 10))
                {
                    // A segment is kept if either endpoint lies more than 30 pixels inside every
                    // image border. Segments with both ends in that border band are dropped.
                    if (!(lines[i].P1.Y < (imageCV.Height - 30) && lines[i].P1.Y > 30 &&
                        lines[i].P1.X < (imageCV.Width - 30) && lines[i].P1.X > 30))
                    {
                        if (lines[i].P2.Y < (imageCV.Height - 30) && lines[i].P2.Y > 30 &&
                        lines[i].P2.X < (imageCV.Width - 30) && lines[i].P2.X > 30)
                        {
                        }
                        else
                            continue;
                    }
                    filteredLine.Add(lines[i]);
                }
            }

            // This vertical pass (|Direction.Y| > 0.8) runs first because the horizontal pass
            // relies on the left and right bounds it sets.
            foreach (LineSegment2D l in filteredLine)
            {
                // vertical
                if (Math.Abs(l.Direction.Y) > 0.8)
                {
                    // In an 800-wide image, a line with P1.X below 255 counts as a left edge and
                    // one with P1.X above 545 counts as a right edge. On narrower images one line
                    // can count as both.
                    if (l.P1.X < (imageCV.Width - nOfVerticalLinesMin + 30))
                    {
                        imageCanny.Draw(l, new Bgr(Color.White), 2);
                        imageCVMinWidth = Math.Min(l.P1.X, imageCVMinWidth);
                        imageCVMinHeight = Math.Min(Math.Min(l.P1.Y, l.P2.Y), imageCVMinHeight);
                    }
                    if (l.P1.X > (nOfVerticalLinesMin - 30))
                    {
                        imageCanny.Draw(l, new Bgr(Color.White), 2);
                        imageCVMaxWidth = Math.Max(l.P1.X, imageCVMaxWidth);
                        imageCVMaxHeight = Math.Max(Math.Max(l.P1.Y, l.P2.Y), imageCVMaxHeight);
                    }
                }
            }

            // With no left edge the crop starts at 0. With no right edge it spans 575 from the
            // left edge, capped at the image width. For example, a left edge of 100 in a 600-wide
            // image gives 600.
            if (imageCVMinWidth == imageCV.Width)
                imageCVMinWidth = 0;
            if (imageCVMaxWidth == 0)
            {
                if (imageCVMinWidth != 0)
                {
                    imageCVMaxWidth = imageCVMinWidth + nOfVerticalLinesMin;
                    if (imageCVMaxWidth > imageCV.Width)
                        imageCVMaxWidth = imageCV.Width;
                }
                else
                    imageCVMaxWidth = nOfVerticalLinesMin;
            }

            // Only horizontal segments that lie wholly between the left and right bounds found
            // above can set the top or bottom.
            foreach (LineSegment2D l in filteredLine)
            {
                // horizontal
                if (Math.Abs(l.Direction.X) > 0.8)
                {
                    if (Math.Min(l.P1.X, l.P2.X) >= imageCVMinWidth && (Math.Max(l.P1.X, l.P2.X) <= imageCVMaxWidth))
                    {
                        if (l.P1.Y < (imageCV.Height - nOfHorizontalLinesMin + 30))
                        {
                            imageCanny.Draw(l, new Bgr(Color.White), 2);
                            imageCVMinHeight = Math.Min(l.P1.Y, imageCVMinHeight);
                        }
                        if (l.P1.Y > (nOfHorizontalLinesMin - 30))
                        {
                            // A bottom edge must also sit at least 340 below the top found so far.
                            // This keeps a line near the top from being taken as the bottom.
                            if (l.P1.Y > (imageCVMinHeight + nOfHorizontalLinesMin - 30))
                            {
                                imageCanny.Draw(l, new Bgr(Color.White), 2);
                                imageCVMaxHeight = Math.Max(l.P1.Y, imageCVMaxHeight);
                            }
                        }
                    }
                }
            }

            if (imageCVMinHeight == imageCV.Height)
                imageCVMinHeight = 0;
            if (imageCVMaxHeight == 0)
                imageCVMaxHeight = imageCV.Height;

            // The width and height are taken as absolute values, so swapped bounds still give a
            // positive size.
            Rectangle boxArea = new Rectangle(imageCVMinWidth, imageCVMinHeight, Math.Abs(imageCVMaxWidth - imageCVMinWidth), Math.Abs(imageCVMaxHeight - imageCVMinHeight));
            // For example, a 700x500 image with a box of 580x390 keeps the box: the width is at
            // least 350 and at most 625, and the height is at least 250 and at most 420. Anything
            // outside these limits falls back to the full frame.
            if (boxArea.Size.Height < (imageCV.Height / 2) || boxArea.Size.Width < (imageCV.Width / 2) ||
                boxArea.Size.Height > (nOfHorizontalLinesMin + 50) || boxArea.Size.Width > (nOfVerticalLinesMin + 50))
                boxArea = new Rectangle(0, 0, imageCV.Width, imageCV.Height);
            imageCV.ROI = boxArea;

            // Cloning with the ROI set copies only the card region of the colour image.
            imageCanny = imageCV.Clone();

            return imageCanny.ToBitmap();
        }
    }
}
