/*
 * Holds the program-wide state that windows share through static fields: the current drawing tool,
 * the colour, width and transparency of each tool, camera and video settings, file paths, dialog
 * positions and scale factors. It also has small helpers for loading language dictionaries,
 * forcing garbage collection, ending processes, padding file numbers, opening files, playing a
 * sound and logging. InitPaintObject and InitCameraStruct must run before the paint objects or the
 * camera lists are used. Until then the brushes are null, the widths are 0, and pCamera's lists
 * are null.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Threading;
using System.Windows.Media;
using System.Diagnostics;
using System.IO;
using System.Collections.Generic;
using System.Windows.Media.Imaging;

namespace sylatec
{
    /// <summary>
    /// Has no instance members, so every part of the program reads and writes the same copy of each
    /// field.
    /// </summary>
    class global
    {
        public enum PaintType
        {
              /// <summary>
              /// The values are explicit. ptMove is 0, which is also the value of an unset
              /// PaintType field.
              /// </summary>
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
            ,ptWords = 15
            ,ptTouch = 16
        };

        /// <summary>
        /// The three pens, whose settings are the A, B and C paint objects (PenType 0, 1, 2).
        /// </summary>
        public enum penType
        {
            RingPen = 0,
            PainBucketPen = 1,
            FreePen = 2
        };

        /// <summary>
        /// Paint Object
        /// </summary>
        public struct PaintObj
        {
            /// <summary>
            /// InitPaintObject sets this for outlines and lines; for the words object it holds the
            /// font size instead.
            /// </summary>
            public int mLineWidth; // line size
            public SolidColorBrush mColor; // SolidColorBrush Object
            /// <summary>
            /// InitPaintObject starts every object at 255.
            /// </summary>
            public int mTrans;// transparent;
        }

        /// <summary>
        /// One erase/paint record of the ink layer (inktype 2 marks an erase).
        /// </summary>
        public struct PaitRecordObj
        {
            public int inktype;
        }

        /// <summary>
        /// Where a drawn item lies: for lines Width and Height hold the far corner.
        /// </summary>
        public struct PaitItemLocations
        {
            public PaintType ptype;
            public double X;
            public double Y;
            public double Width;
            public double Height;
            public bool reverse;
        }

        /// <summary>
        /// The open camera: its index, the preview size, the index of that size in the lists of
        /// sizes the device offers.
        /// </summary>
        public struct CameraObj
        {
            public int id;
            public int width;
            public int height;
            public int ResPos;
            /// <summary>
            /// Forms a parallel pair with pResHeights: the same index gives the width and the
            /// height of one size, and ResPos picks that index.
            /// </summary>
            public List<int> pResWidths;
            public List<int> pResHeights;
        }

        /// <summary>
        /// The video process parameters saved in the INI file; 10000 means the device default.
        /// </summary>
        public struct VideoParamObj
        {
            public int Bright;
            public int Contrast;
            public int Hun;
            public int Saturation;
            public int Sharpness;
            public int Gamma;
            public int BacklightCs;
            public int Gain;
            public int Exposure;
            public int isAutoExp;
        }

        /// <summary>
        /// Carries no data, so a handler must read pVideoParamObj itself to see the new values.
        /// </summary>
        public delegate void VideoParamsChangeDelegate();

        public static bool isWifiCamera = false;
        /// <summary>
        /// GetFolderPath returns the folder without a trailing separator, so the backslash is added
        /// before the file name. Personal is the user's Documents folder on Windows.
        /// </summary>
        public static string IniPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + @"\sylatec.ini";
        public static string ImagesFolder = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + @"\GpyImages";
        public static string ImgSavePath = "";
        public static string OpenImgPath = "";
        public static string OcrOutLanguage = "中文,English";
        public static string Version = "0.0";
        public static string WordsContent = "";
        /// <summary>
        /// "width*height"; "0*0" picks the largest resolution.
        /// </summary>
        public static string saveResolution = "0*0";

        /// <summary>
        /// The default of 0 is the index that GetResourceDictionary maps to zh-cn.
        /// </summary>
        public static int pLangusge = 0;
        public static bool isDrawing = false;
        public static bool isImageMode = false;
        public static bool isOpenCameraA = false;
        public static bool isPPTDlgRun = false;
        public static bool isSaveConfig = false;
        public static bool GuangxueDevice = false;
        public static bool enableGuangxueCtl = false;
        /// <summary>
        /// The program starts in move mode. The outline and fill fields start on the rectangle, and
        /// all three pens' line types start on the freehand line.
        /// </summary>
        public static PaintType pPaintType = PaintType.ptMove;
        public static PaintType pGemoType = PaintType.ptRectangle;
        public static PaintType pFillGemoType = PaintType.ptFillRectangle;
        public static PaintType pLineTypeA = PaintType.ptArbitraryL;
        public static PaintType pLineTypeB = PaintType.ptArbitraryL;
        public static PaintType pLineTypeC = PaintType.ptArbitraryL;
        /// <summary>
        /// These are value-type structs, so until InitPaintObject runs, each has a null mColor and
        /// zeros for the numbers.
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
        public static PaintObj PaintWordsObj;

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

        /// <summary>
        /// What MainWindow leaves for MyStroke: the pen of a line or outline, the brush of a
        /// filled shape and the bitmap of a text.
        /// </summary>
        public static Pen pubPaintPen = new Pen(Brushes.Yellow, 5);
        /// <summary>
        /// The yellow defaults match the colour InitPaintObject gives most tools.
        /// </summary>
        public static SolidColorBrush pubPaintbRrush = new SolidColorBrush(Colors.Yellow);
        public static BitmapSource textBitmapSource;

        /// <summary>
        /// Static lists with no locking; all access goes through these same instances.
        /// </summary>
        public static List<PaitRecordObj> PaitRecordObjLi = new List<PaitRecordObj>();
        public static List<PaitItemLocations> pItemLocationsLi = new List<PaitItemLocations>();
        public static List<string> pCameraNamesList = new List<string>();

        // pCamera is a field: MainWindow passes its members by ref.
        public static CameraObj pCamera;
        /// <summary>
        /// Like pCamera, a static struct field, so assigning pVideoParamObj.Bright changes the
        /// stored value in place.
        /// </summary>
        public static VideoParamObj pVideoParamObj;

        public static int PenType = 0;
        public static int RotateCount = 0;
        public static double RotateAngle = 0;
        public static int FileFormat = 0;
        public static int OcrOutFormat = 0;
        public static int GaoqingGaosu = 0;
        public static int pRecordType = 0;
        public static int pRecordFps = 1;
        public static int pRecordFormat = 0;
        public static int ScreenAreaWidth = 0;
        public static int ScreenAreaHeight = 0;
        public static int ScreenWidth = 0;
        public static int ScreenHeight = 0;
        /// <summary>
        /// A scale of 1 leaves sizes unchanged when multiplied, which is the starting state before
        /// any fit is worked out.
        /// </summary>
        public static double FactScale = 1;
        public static double FitScale90 = 1;
        public static double pImgShowScale = 1;
        public static double pImgShowStartX = 0;
        public static double pImgShowStartY = 0;
        public static double pImgShowWidth = 0;
        public static double pImgShowHeight = 0;
        public static int pAssistDlgX = 0;
        public static int pAssistDlgY = 0;
        /// <summary>
        /// -1 is kept apart from any real saved position by its sign.
        /// </summary>
        public static int pImageListDlgX = -1;
        public static int pImageListDlgY = -1;
        /// <summary>
        /// X and Y below -10 mean no saved record region: VideoRecDlg centres it.
        /// </summary>
        public static int pVideoRecordDlgX = -100;
        public static int pVideoRecordDlgY = -100;
        public static int pVideoRecordDlgW = 640;
        public static int pVideoRecordDlgH = 480;

        /// <summary>
        /// While false, WriteMessage returns before touching the file.
        /// </summary>
        public static bool isWriteLog = false;

        /// <summary>
        /// The language dictionary: 0 zh-cn, 1 zh-tw, 2 en-us. Null when it cannot be loaded.
        /// </summary>
        public static ResourceDictionary GetResourceDictionary(int language)
        {
            // The order of the names is the language number: 2 selects "en-us".
            string[] names = { "zh-cn", "zh-tw", "en-us" };
            // Out-of-range numbers return null before any load is tried. For example, 3 or -1 both
            // give null.
            if (language < 0 || language >= names.Length)
            {
                return null;
            }
            try
            {
                // Builds a relative pack URI into this assembly's Language folder. If the resource
                // is missing, LoadComponent throws and the catch returns null. If the loaded
                // object is not a ResourceDictionary, the as-cast returns null.
                return Application.LoadComponent(new Uri("/sylatec;component/Language/" + names[language] + ".xaml", UriKind.Relative)) as ResourceDictionary;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Frees the garbage of the frame and bitmap work at once.
        /// </summary>
        public static void ClearMemory()
        {
            // Collect runs a full collection. WaitForPendingFinalizers then blocks until the
            // finalizers of the collected objects have run, so memory they release is freed before
            // the method returns.
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

        public static void InitCameraStruct()
        {
            // Resets every member, replacing the size lists with new empty ones, so sizes from an
            // earlier camera are dropped.
            pCamera.id = 0;
            pCamera.width = 0;
            pCamera.height = 0;
            pCamera.ResPos = 0;
            pCamera.pResWidths = new List<int>();
            pCamera.pResHeights = new List<int>();
        }

        /// <summary>
        /// Ends every running process of that name (no extension), e.g. "ImagesCmp".
        /// </summary>
        public static void KillProcess(string name)
        {
            // GetProcessesByName matches the process name without ".exe" and may return none, in
            // which case nothing happens.
            foreach (Process p in Process.GetProcessesByName(name))
            {
                try
                {
                    // Kill can throw when the process has already exited or cannot be opened. That
                    // case is ignored so the loop goes on to the next process.
                    p.Kill();
                }
                catch (Exception)
                {
                }
            }
        }

        /// <summary>
        /// Initialize the Paint Object
        /// </summary>
        public static void InitPaintObject()
        {
            // PaintTriaObj
            PaintTriaObj.mLineWidth = 5;
            PaintTriaObj.mTrans = 255;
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
            // The four fill objects set no mLineWidth, so theirs stays 0.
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

            // PaintWordsObj: mLineWidth is the font size
            PaintWordsObj.mLineWidth = 30;
            PaintWordsObj.mTrans = 255;
            PaintWordsObj.mColor = Brushes.Red;

            // PaintEraserObj
            PaintEraserObj.mLineWidth = 20;
            PaintEraserObj.mTrans = 255;
            // The eraser is 20 wide and white, wider than the 5 of the drawing tools.
            PaintEraserObj.mColor = Brushes.White;

            // PaintArbitraryLObjA
            PaintArbitraryLObjA.mLineWidth = 5;
            PaintArbitraryLObjA.mTrans = 255;
            // Only the freehand line differs between the three pens, black for A, red for B and
            // blue for C. Every other line type starts yellow on all pens.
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
        /// Supply zero for file name no
        /// </summary>
        /// <param name="scount">file index</param>
        /// <param name="length">the max lenth digit deal</param>
        /// <returns></returns>
        public static string SuffixSupplyZero(int scount, int length)
        {
            // Pads the number with zeros to length digits unless it is larger than 10^length. For
            // example, (7, 4): suffix is 10000, 7 is not greater, so the result is "0007". For
            // (12345, 4) the result is "12345" unchanged. At exactly 10000, PadLeft also leaves
            // "10000", since it is already wider than 4.
            int suffix = (int)Math.Pow(10, length);
            if (scount > suffix)
            {
                // No digits are cut, so names can grow past the usual width.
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
            try
            {
                // Starts the path as a process. Any exception, such as a missing file, is
                // swallowed, so the caller gets no sign of failure.
                Process process = new Process();
                process.StartInfo.FileName = path;
                process.StartInfo.WindowStyle = ProcessWindowStyle.Normal;
                process.Start();
                // Close releases this Process object's resources; it does not end the started
                // program.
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
            // No sound file ships with the program, so the system's own sound for the event is played.
            System.Media.SystemSounds.Asterisk.Play();
        }

        /// <summary>
        /// write log
        /// </summary>
        /// <param name="msg"></param>
        public static void WriteMessage(string msg)
        {
            // Logging is off by default, so this is a no-op unless isWriteLog has been set.
            if (isWriteLog == false) return;

            // The path is relative to the current working directory. OpenOrCreate keeps existing
            // content, and the Seek to the end makes each call append. Disposing the writer also
            // closes the stream.
            using (FileStream fs = new FileStream(".//Message.log", FileMode.OpenOrCreate, FileAccess.Write))
            {
                using (StreamWriter m_streamWriter = new StreamWriter(fs))
                {
                    m_streamWriter.BaseStream.Seek(0, SeekOrigin.End);
                    // Writes the message, then the current local time, on one line.
                    m_streamWriter.WriteLine("{0}包:{1}", msg, DateTime.Now);
                    m_streamWriter.Flush();
                }
            }
        }
    }
}
