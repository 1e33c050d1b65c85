/*
 * Holds application-wide state as static fields of one class: the selected paint tool and per-tool
 * line width, color and transparency settings for outline shapes, filled shapes, the eraser and
 * three sets (A, B, C) of line tools, plus flags for logging and camera mode and the path of the
 * settings file. InitPaintObject fills the per-tool PaintObj structs with starting values and has
 * to run before their colors are read, since until then each mColor is null. The remaining helpers
 * are independent of that state apart from the log flag: resizing an array, zero-padding a number
 * for file names, launching a file, and appending to a log file.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Threading;
using System.Windows.Media;
using System.Diagnostics;
using System.IO;

namespace ImagesCmp
{
    class global
    {
        /// <summary>
        /// Drawing tool selection; ptMove is 0, so it is also the value of any PaintType field not
        /// explicitly set. Outline shapes and the eraser sit at 6–10, and filled shapes at 11–14.
        /// </summary>
        public enum PaintType
        {
              ptMove = 0
            , ptArbitraryL = 1
            , ptStraightL = 2
            , ptArrowL = 3
            , ptDottedL = 4
            , ptFlashL = 5
            , ptTriangle = 6
            , ptRectangle = 7
            , ptCircular = 8
            , ptEraser = 9
            , ptDiamond = 10
            ,ptFillTriangle = 11
            ,ptFillRectangle = 12
            ,ptFillCircular = 13
            ,ptFillDiamond = 14
        };

        /// <summary>
        /// The three freehand pens, as numbered in PenType: A, B and C objects
        /// </summary>
        public enum penType
        {
              RingPen = 0
            , PainBucketPen = 1
            , FreePen = 2
        };

        /// <summary>
        /// Paint Object
        /// </summary>
        public struct PaintObj
        {
            public int mLineWidth; // line size
            public SolidColorBrush mColor; // SolidColorBrush Object
            public int mTrans;// transparent;
        }

        public static bool isWifiCamera = false;
        /// <summary>
        /// Built from the user's Personal (Documents) folder with a literal backslash separator, so
        /// the result is a Windows-style path.
        /// </summary>
        public static string IniPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + @"\ImageCmp.ini";

        public static int pLangusge = 0;
        public static int ScreenId = 0;
        public static bool isDrawing = false;
        public static PaintType pPaintType = PaintType.ptMove;
        public static int pPaintToolDlgX = -1;
        public static int pPaintToolDlgY = -1;
        /// <summary>
        /// Remembered choice within each tool group: the last outline shape, the last filled shape,
        /// and the line style of each of pens A, B and C. They start as rectangle, filled rectangle
        /// and freehand line.
        /// </summary>
        public static PaintType pGemoType = PaintType.ptRectangle;
        public static PaintType pFillGemoType = PaintType.ptFillRectangle;
        public static PaintType pLineTypeA = PaintType.ptArbitraryL;
        public static PaintType pLineTypeB = PaintType.ptArbitraryL;
        public static PaintType pLineTypeC = PaintType.ptArbitraryL;
        public static SolidColorBrush pColor = new SolidColorBrush();
        public static int pLineWidth = 5;
        /// <summary>
        /// Each PaintObj is a struct held in a static field, so settings must be changed through
        /// the field itself; copying one into a local and editing the copy leaves the global value
        /// unchanged.
        /// </summary>
        public static PaintObj PaintTriaObj;
        public static PaintObj PaintRectObj;
        public static PaintObj PaintCirlObj;
        public static PaintObj PaintDiamondObj;
        public static PaintObj PaintFillTriaObj;
        public static PaintObj PaintFillRectObj;
        public static PaintObj PaintFillCirlObj;
        public static PaintObj PaintFillDiamondObj;
        public static PaintObj PaintFlashLObj;
        public static PaintObj PaintEraserObj;

        /// <summary>
        /// Line tool settings for pen A; the B and C groups below mirror it field for field.
        /// </summary>
        public static PaintObj PaintArbitraryLObjA;
        public static PaintObj PaintStraightLObjA;
        public static PaintObj PaintArrowLObjA;
        public static PaintObj PaintDottedLObjA;

        public static PaintObj PaintArbitraryLObjB;
        public static PaintObj PaintStraightLObjB;
        public static PaintObj PaintArrowLObjB;
        public static PaintObj PaintDottedLObjB;

        public static PaintObj PaintArbitraryLObjC;
        public static PaintObj PaintStraightLObjC;
        public static PaintObj PaintArrowLObjC;
        public static PaintObj PaintDottedLObjC;

        public static int PenType = 0;
        /// <summary>
        /// Gates WriteMessage; nothing is logged until this is set to true.
        /// </summary>
        public static bool isWriteLog = false;


        /// <summary>
        /// Initialize the Paint Object
        /// </summary>
        public static void InitPaintObject()
        {
            // PaintTriaObj
            PaintTriaObj.mLineWidth = 5;
            // Every tool starts at mTrans 255, and every tool that gets a width here starts at 5,
            // except the eraser.
            PaintTriaObj.mTrans = 255;
            // The predefined Brushes instances are frozen and shared, so a color has to be changed
            // by assigning a new brush to mColor, not by modifying the brush in place.
            PaintTriaObj.mColor = Brushes.Yellow;
            
            // PaintRectObj
            PaintRectObj.mLineWidth = 5;
            PaintRectObj.mTrans = 255;
            PaintRectObj.mColor = Brushes.Yellow;
            
            // PaintCirlObj
            PaintCirlObj.mLineWidth = 5;
            PaintCirlObj.mTrans = 255;
            PaintCirlObj.mColor = Brushes.Yellow;

            // PaintDiamondObj
            PaintDiamondObj.mLineWidth = 5;
            PaintDiamondObj.mTrans = 255;
            PaintDiamondObj.mColor = Brushes.Yellow;

            // PaintFillTriaObj
            PaintFillTriaObj.mTrans = 255;
            // Filled shapes get no mLineWidth here, so it keeps whatever the field already held,
            // which is 0 if nothing has set it.
            PaintFillTriaObj.mColor = Brushes.Yellow;

            // PaintFillRectObj
            PaintFillRectObj.mTrans = 255;
            PaintFillRectObj.mColor = Brushes.Yellow;
            // PaintFillCirlObj
            PaintFillCirlObj.mTrans = 255;
            PaintFillCirlObj.mColor = Brushes.Yellow;

            // PaintFillDiamondObj
            PaintFillDiamondObj.mTrans = 255;
            PaintFillDiamondObj.mColor = Brushes.Yellow;

            // PaintFlashLObj
            PaintFlashLObj.mLineWidth = 5;
            PaintFlashLObj.mTrans = 255;
            PaintFlashLObj.mColor = Brushes.Yellow;

            // PaintEraserObj
            PaintEraserObj.mLineWidth = 20;
            PaintEraserObj.mTrans = 255;
            // The eraser is white and four times as wide as the other tools (20 against 5).
            PaintEraserObj.mColor = Brushes.White;

            // PaintArbitraryLObjA
            PaintArbitraryLObjA.mLineWidth = 5;
            PaintArbitraryLObjA.mTrans = 255;
            // Freehand line colors differ per pen: black for A, red for B, blue for C. Every other
            // line style starts yellow.
            PaintArbitraryLObjA.mColor = Brushes.Black;

            PaintStraightLObjA.mLineWidth = 5;
            PaintStraightLObjA.mTrans = 255;
            PaintStraightLObjA.mColor = Brushes.Yellow;

            PaintArrowLObjA.mLineWidth = 5;
            PaintArrowLObjA.mTrans = 255;
            PaintArrowLObjA.mColor = Brushes.Yellow;

            PaintDottedLObjA.mLineWidth = 5;
            PaintDottedLObjA.mTrans = 255;
            PaintDottedLObjA.mColor = Brushes.Yellow;

            PaintArbitraryLObjB.mLineWidth = 5;
            PaintArbitraryLObjB.mTrans = 255;
            PaintArbitraryLObjB.mColor = Brushes.Red;

            PaintStraightLObjB.mLineWidth = 5;
            PaintStraightLObjB.mTrans = 255;
            PaintStraightLObjB.mColor = Brushes.Yellow;

            PaintArrowLObjB.mLineWidth = 5;
            PaintArrowLObjB.mTrans = 255;
            PaintArrowLObjB.mColor = Brushes.Yellow;

            PaintDottedLObjB.mLineWidth = 5;
            PaintDottedLObjB.mTrans = 255;
            PaintDottedLObjB.mColor = Brushes.Yellow;

            PaintArbitraryLObjC.mLineWidth = 5;
            PaintArbitraryLObjC.mTrans = 255;
            PaintArbitraryLObjC.mColor = Brushes.Blue;

            PaintStraightLObjC.mLineWidth = 5;
            PaintStraightLObjC.mTrans = 255;
            PaintStraightLObjC.mColor = Brushes.Yellow;

            PaintArrowLObjC.mLineWidth = 5;
            PaintArrowLObjC.mTrans = 255;
            PaintArrowLObjC.mColor = Brushes.Yellow;

            PaintDottedLObjC.mLineWidth = 5;
            PaintDottedLObjC.mTrans = 255;
            PaintDottedLObjC.mColor = Brushes.Yellow;
        }

        /// <summary>
        /// copy array for Image Compare
        /// </summary>
        /// <param name="origArray"></param>
        /// <param name="desiredSize"></param>
        /// <returns></returns>
        public static Array Redim(Array origArray, int desiredSize)
        {

            // The source's element type decides the new array's type, so an int[] input yields an
            // int[] returned as Array.
            Type t = origArray.GetType().GetElementType();
            Array newArray = Array.CreateInstance(t, desiredSize);
            // Copies only the overlap. Resizing a 5-element array to 3 keeps the first 3, and
            // resizing it to 8 keeps all 5 and leaves 3 default elements (0 or null).
            Array.Copy(origArray, 0, newArray, 0, Math.Min(origArray.Length, desiredSize));
            
            return newArray;
            
        }

        /// <summary>
        /// Supply zero for file name no
        /// </summary>
        /// <param name="scount">file index</param>
        /// <param name="length">the max lenth digit deal</param>
        /// <returns></returns>
        public static string SuffixSupplyZero(int scount, int length)
        {
            // 10 to the power length. With length 3 this is 1000, so 7 becomes "007" and 1001
            // takes the first branch unchanged. PadLeft never truncates, so 1000 also comes out as
            // "1000".
            int suffix = (int)Math.Pow(10, length);
            if (scount > suffix)
            {
                return scount.ToString();
            }
            else
                return scount.ToString().PadLeft(length, '0');

        }

        /// <summary>
        /// Open File
        /// </summary>
        /// <param name="path"></param>
        public static void OpenFileAndPreview(string path)
        {
            // Any failure to start is swallowed, so the caller gets no signal that nothing opened.
            try
            {
                Process process = new Process();
                process.StartInfo.FileName = path;
                process.StartInfo.WindowStyle = ProcessWindowStyle.Normal;
                process.Start();
                // Close releases this Process object's resources without ending the program that
                // was started.
                process.Close();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Play wav file
        /// </summary>
        public static void PlaySound()
        {
        }

        /// <summary>
        /// write log
        /// </summary>
        /// <param name="msg"></param>
        public static void WriteMessage(string msg)
        {
            // Returns before touching the disk when logging is off.
            if (isWriteLog == false) return;

            // A relative path, so the log lands in the process's current working directory.
            // OpenOrCreate keeps any existing content.
            using (FileStream fs = new FileStream(".//Message.log", FileMode.OpenOrCreate, FileAccess.Write))
            {
                using (StreamWriter m_streamWriter = new StreamWriter(fs))
                {
                    // Seeking to the end makes each call append. Without it OpenOrCreate would
                    // start writing at offset 0 and overwrite earlier entries.
                    m_streamWriter.BaseStream.Seek(0, SeekOrigin.End);
                    // Each entry is one line: the message, a fixed label, then the local time.
                    m_streamWriter.WriteLine("{0}包:{1}", msg, DateTime.Now);
                    m_streamWriter.Flush();
                }
            }
        }
    }
}
