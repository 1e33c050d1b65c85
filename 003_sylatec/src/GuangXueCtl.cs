/*
 * Steps and sets two camera video-processing properties through CameraHelp: property 2 is cycled
 * one unit at a time, and property 1 is moved in tenths of its range or jumped to either end. Each
 * method first checks global.isOpenCameraA, then reads the property's low bound, high bound and
 * current value with GetVideoProcParms. It writes a new value with SetVideoProcParms only when
 * that read returns 0. The zoom methods share the static GxContrast as their running position. Any
 * exception is swallowed, so a failed camera call still reports success.
 */
using System;
using System.Windows;

namespace sylatec
{
    public  class GuangXueCtl
    {
        /// <summary>
        /// Last value the zoom methods wrote to property 1, shared by all of them. A negative value
        /// means it has not been seeded yet, so the first step replaces it with the low bound. The
        /// zoom steps start from this cached value, not from the camera's current value.
        /// </summary>
        public static int GxContrast = -100;
        public GuangXueCtl()
        {

        }


        /// <summary>
        /// Advances property 2 by one unit and wraps back to the low bound when it passes the high
        /// bound: with low 0, high 5 and current 5, it computes 6, which is over 5, so it sets 0.
        /// Returns false only when camera A is not open; a failed read or an exception still
        /// returns true.
        /// </summary>
        public static bool GX_Foucs()
        {
            try
            {
                if (global.isOpenCameraA == false)
                {
                    return false;
                }
                int VideoProcAmpProperty = 2;

                int LOut = 0, HOut = 0, DOut = 0, COut = 0;
                int hre = CameraHelp.GetVideoProcParms(VideoProcAmpProperty, ref LOut, ref HOut, ref DOut, ref COut);

                // Only a zero result from the read leads to a write; any other result leaves the
                // camera untouched.
                if (hre == 0)
                {
                    int SetVal = COut + 1;
                    if (SetVal > HOut)
                    {
                        SetVal = LOut;
                    }

                    CameraHelp.SetVideoProcParms(VideoProcAmpProperty, SetVal);
                }

            }
            catch (Exception)
            {
            }

            

            return true;
        }

        /// <summary>
        /// Lowers property 1 by a tenth of its range, clamped at the low bound. With low 0 and high
        /// 100 the step is 10, so a cached 30 becomes 20 and a cached 5 becomes -5, clamped to 0.
        /// Returns false when the cached value already equals the low bound, and true otherwise.
        /// </summary>
        public static bool GX_ZoomOut()
        {
            try
            {
                if (global.isOpenCameraA == false)
                {
                    return false;
                }
                int VideoProcAmpProperty = 1;
                int LOut = 0, HOut = 0, DOut = 0, COut = 0;

       

                int hre = CameraHelp.GetVideoProcParms(VideoProcAmpProperty, ref LOut, ref HOut, ref DOut, ref COut);

                if (hre == 0)
                {
                    if(GxContrast<0)
                    {
                        GxContrast = LOut;
                    }

                    if(GxContrast == LOut) 
                    {
                        return false;
                    }
                    else
                    {
                        int per = (HOut - LOut) / 10;
                        GxContrast = GxContrast - per;

                        if (GxContrast <= LOut) 
                        {
                            GxContrast = LOut; 
                        }
                        CameraHelp.SetVideoProcParms(VideoProcAmpProperty, GxContrast);
                    }
                    


                }

            }
            catch (Exception)
            {
            }

            return true;
        }



        #region   放大缩小按钮  
        /// <summary>
        /// Mirror of GX_ZoomOut in the upward direction. With low 0 and high 100, a cached 95 plus
        /// 10 gives 105, which is clamped to 100. A further call then returns false because the
        /// value already equals the high bound.
        /// </summary>
        public static bool GX_ZoomIn()
        {
            try
            {
                if (global.isOpenCameraA == false)
                {
                    return false;
                }
                int VideoProcAmpProperty = 1;
                int LOut = 0, HOut = 0, DOut = 0, COut = 0;



                int hre = CameraHelp.GetVideoProcParms(VideoProcAmpProperty, ref LOut, ref HOut, ref DOut, ref COut);

                if (hre == 0)
                {
                    if (GxContrast < 0)
                    {
                        GxContrast = LOut;
                    }

                    if (GxContrast == HOut)
                    {
                        return false;
                    }
                    else
                    {
                        int per = (HOut - LOut) / 10;
                        GxContrast = GxContrast + per;

                        if (GxContrast >= HOut)
                        {
                            GxContrast = HOut;
                        }
                        CameraHelp.SetVideoProcParms(VideoProcAmpProperty, GxContrast);
                    }



                }

            }
            catch (Exception)
            {
            }

            return true;
        }

        /// <summary>
        /// Jumps property 1 to its high bound and records it in GxContrast, so the next GX_ZoomOut
        /// steps down from there.
        /// </summary>
        public static bool GX_TrueSize()
        {
            try
            {
                if (global.isOpenCameraA == false)
                {
                    return false;
                }
                int VideoProcAmpProperty = 1;
                int LOut = 0, HOut = 0, DOut = 0, COut = 0;



                int hre = CameraHelp.GetVideoProcParms(VideoProcAmpProperty, ref LOut, ref HOut, ref DOut, ref COut);

                if (hre == 0)
                {
                    GxContrast = HOut;
                    CameraHelp.SetVideoProcParms(VideoProcAmpProperty, GxContrast);
                }

            }
            catch (Exception)
            {
            }

            return true;
        }

        /// <summary>
        /// Jumps property 1 to its low bound and records it in GxContrast, so the next GX_ZoomIn
        /// steps up from there.
        /// </summary>
        public static bool GX_BestSize()
        {
            try
            {
                if (global.isOpenCameraA == false)
                {
                    return false;
                }
                int VideoProcAmpProperty = 1;
                int LOut = 0, HOut = 0, DOut = 0, COut = 0;



                int hre = CameraHelp.GetVideoProcParms(VideoProcAmpProperty, ref LOut, ref HOut, ref DOut, ref COut);

                if (hre == 0)
                {
                    GxContrast = LOut;
                    CameraHelp.SetVideoProcParms(VideoProcAmpProperty, LOut);
                }

            }
            catch (Exception)
            {
            }

            return true;
        }
        #endregion

        /// <summary>
        /// The lens's current value of property 1 (the zoom the buttons step), or 0 when no
        /// camera is open or the read fails.
        /// </summary>
        public static int GX_GetCurrentVal()
        {
            try
            {
                if (global.isOpenCameraA == false)
                {
                    return 0;
                }
                int VideoProcAmpProperty = 1;
                int LOut = 0, HOut = 0, DOut = 0, COut = 0;

                int hre = CameraHelp.GetVideoProcParms(VideoProcAmpProperty, ref LOut, ref HOut, ref DOut, ref COut);

                if (hre == 0)
                {
                    // This is the camera's live current value, which can differ from the cached
                    // GxContrast.
                    return COut;
                }
            }
            catch (Exception)
            {
            }

            return 0;
        }
    }
}
