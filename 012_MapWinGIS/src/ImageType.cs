/*
 * Lists the image formats as fixed integers that cross to the native library unchanged.
 * ImageClass.Open and Save take one of these as FileType and default to USE_FILE_EXTENSION.
 */
namespace MapWinGIS {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.GuidAttribute("485EEBC8-5F16-48BC-BD18-DBBDA0CA6E4A")]
    public enum ImageType {
        
        BITMAP_FILE = 0,
        
        GIF_FILE = 1,
        
        USE_FILE_EXTENSION = 2,
        
        TIFF_FILE = 3,
        
        JPEG_FILE = 4,
        
        PNG_FILE = 5,
        
        /// <summary>
        /// No member has the value 6, so code that counts through the integers from 0 to 25 meets
        /// one number with no name.
        /// </summary>
        PPM_FILE = 7,
        
        ECW_FILE = 8,
        
        JPEG2000_FILE = 9,
        
        SID_FILE = 10,
        
        PNM_FILE = 11,
        
        PGM_FILE = 12,
        
        BIL_FILE = 13,
        
        ADF_FILE = 14,
        
        GRD_FILE = 15,
        
        IMG_FILE = 16,
        
        ASC_FILE = 17,
        
        BT_FILE = 18,
        
        MAP_FILE = 19,
        
        LF2_FILE = 20,
        
        KAP_FILE = 21,
        
        DEM_FILE = 22,
        
        NTF_FILE = 23,
        
        NETCDF_FILE = 24,
        
        VRT_FILE = 25,
    }
}
