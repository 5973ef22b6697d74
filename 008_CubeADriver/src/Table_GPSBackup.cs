/*
 * Maps rows of the SQLite table GPSBackup to a flat value struct and loads them for one set ID.
 * The class holds the table's CREATE statement, caches column ordinals from a reader, and copies
 * each row into a ContentValues by those ordinals. LoadAllGPSBackups runs a parameterized query
 * for either every row of a set or only the rows at its lowest and highest Sub_Index. It keys each
 * row by "setId:index:total". ExtractFirstAndLastFromGPSBackupDictionary then picks the lowest and
 * highest Sub_Index records from such a dictionary. The ordinal fields are shared instance state:
 * GetValuesFromDB reads them, so InitFieldIndicesFromQuery must first run on a reader with the
 * same column layout.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;         // To get datatable
using System.Data.SQLite;  // IDbCommand

namespace CubeADriver
{
    /// <summary>
    /// One instance carries one set of column ordinals, and LoadAllGPSBackups overwrites them on
    /// every call that finds rows. An instance reused for a reader whose SELECT lists the columns
    /// in another order must have InitFieldIndicesFromQuery called again before GetValuesFromDB.
    /// </summary>
    public class Table_GPSBackup
    {
        /// <summary>
        /// Value type with one field per GPSBackup column, each under the column's own name. Being
        /// a struct, each assignment or return copies all fields, so changing a copy never changes
        /// the record held in a dictionary. Fields stay zero or null until LoadDefaults or
        /// GetValuesFromDB sets them.
        /// </summary>
        public struct ContentValues
        {
            /// <summary>
            /// Set identifier shared by several rows. The rows of one set are told apart by
            /// Sub_Index, and the queries below filter on this value.
            /// </summary>
            public string ID;
            /// <summary>
            /// Position of the row within its set; both queries sort on it, and
            /// ExtractFirstAndLastFromGPSBackupDictionary compares it to find the ends of the set.
            /// </summary>
            public Int32 Sub_Index;
            /// <summary>
            /// Stored with every row and copied into the dictionary key, so two rows of one set
            /// with the same Sub_Index but different Sub_Total get distinct keys.
            /// </summary>
            public Int32 Sub_Total;
            public Int32 RecordMode;
            public Double WGS84Latitude;
            public Double WGS84Longitude;
            public Double WGS84Altitude;
            public Double Undulation;
            public Double BaseChangeCorrect_Latitude;
            public Double BaseChangeCorrect_Longitude;
            public Double BaseChangeCorrect_Altitude;
            public Int32 Satellite_Locked;
            public Int32 Satellite_Tracked;
            public Double HRMS;
            public Double VRMS;
            public Double PDOP;
            public Double HDOP;
            public Double VDOP;
            public string Pos_State;
            public Int32 Pos_Type;
            public Int32 Pos_Delay;
            /// <summary>
            /// Dates and times are kept as text here even though the table declares them DATETIME;
            /// the defaults use the "yyyy-MM-dd" and "HH:mm:ss" shapes.
            /// </summary>
            public string LocalDate;
            public string LocalTime;
            public string UTCDate;
            public string UTCTime;
            public Double Velocity;
            public Double Direction;
            public Double DistancetoBase;
            public string InstrumentID;
            public Int32 Antenna_MeasureMode;
            public Double Antenna_MeasureHeight;
            public Double Antenna_AntennaHeight;
            public string Base_ID;
            public Double Base_Latitude;
            public Double Base_Longitude;
            public Double Base_Altitude;
            public Int32 CompensationType;
            public Double Pitch;
            public Double Roll;
            public Double Rot;
            public Double GyroX;
            public Double GyroY;
            public Double GyroZ;
            public Double MagneticX;
            public Double MagneticY;
            public Double MagneticZ;
            public Double Magnetic2X;
            public Double Magnetic2Y;
            public Double Magnetic2Z;
            public Double Yaw;
            public Double Yaw2;
            public Double CorrectX;
            public Double CorrectY;
            public Double CorrectH;
            public Double BaseChangeCorrect_CorrectX;
            public Double BaseChangeCorrect_CorrectY;
            public Double BaseChangeCorrect_CorrectH;
            public string HostIMEI;

            /// <summary>
            /// Sets each field to a fixed starting value, so a record built with new
            /// ContentValues() has defined text instead of null strings. Numbers become zero, the
            /// date and time fields get placeholder text, and the two ID texts become empty.
            /// ExtractFirstAndLastFromGPSBackupDictionary uses it to fill its outputs when there is
            /// nothing to return.
            /// </summary>
            public void LoadDefaults(string id)
            {
                this.ID = id;
                this.Sub_Index = 0;
                this.Sub_Total = 0;
                this.RecordMode = 0;
                this.WGS84Latitude = 0.0;
                this.WGS84Longitude = 0.0;
                this.WGS84Altitude = 0.0;
                this.Undulation = 0.0;
                this.BaseChangeCorrect_Latitude = 0.0;
                this.BaseChangeCorrect_Longitude = 0.0;
                this.BaseChangeCorrect_Altitude = 0.0;
                this.Satellite_Locked = 0;
                this.Satellite_Tracked = 0;
                this.HRMS = 0.0;
                this.VRMS = 0.0;
                this.PDOP = 0.0;
                this.HDOP = 0.0;
                this.VDOP = 0.0;
                // Unlike the other text fields, the position state starts as non-empty text, so a
                // defaulted record reads as "SINGLE" rather than blank.
                this.Pos_State = "SINGLE";
                this.Pos_Type = 0;
                this.Pos_Delay = 0;
                this.LocalDate = "2018-01-01";
                this.LocalTime = "00:00:00";
                this.UTCDate = "2018-01-01";
                this.UTCTime = "00:00:00";
                this.Velocity = 0.0;
                this.Direction = 0.0;
                this.DistancetoBase = 0.0;
                this.InstrumentID = "";
                this.Antenna_MeasureMode = 0;
                this.Antenna_MeasureHeight = 0.0;
                this.Antenna_AntennaHeight = 0.0;
                // Base_ID also starts as non-empty text ("Base"), while InstrumentID and HostIMEI
                // start empty.
                this.Base_ID = "Base";
                this.Base_Latitude = 0.0;
                this.Base_Longitude = 0.0;
                this.Base_Altitude = 0.0;
                this.CompensationType = 0;
                this.Pitch = 0.0;
                this.Roll = 0.0;
                this.Rot = 0.0;
                this.GyroX = 0.0;
                this.GyroY = 0.0;
                this.GyroZ = 0.0;
                this.MagneticX = 0.0;
                this.MagneticY = 0.0;
                this.MagneticZ = 0.0;
                this.Magnetic2X = 0.0;
                this.Magnetic2Y = 0.0;
                this.Magnetic2Z = 0.0;
                this.Yaw = 0.0;
                this.Yaw2 = 0.0;
                this.CorrectX = 0.0;
                this.CorrectY = 0.0;
                this.CorrectH = 0.0;
                this.BaseChangeCorrect_CorrectX = 0.0;
                this.BaseChangeCorrect_CorrectY = 0.0;
                this.BaseChangeCorrect_CorrectH = 0.0;
                this.HostIMEI = "";
            }
        }


        // CREATE TABLE
        // Note that in this case, always replace entire GPSBackup table if need to change something
        public static string TableCreateSQL =
            "CREATE TABLE GPSBackup ( " +
                "ID CHAR NOT NULL," +
                "Sub_Index INT," +
                "Sub_Total INT," +
                "RecordMode INT," +
            "WGS84Latitude DOUBLE," +
                "WGS84Longitude DOUBLE," +
                "WGS84Altitude DOUBLE," +
                "Undulation DOUBLE," +
                "BaseChangeCorrect_Latitude DOUBLE," +
                "BaseChangeCorrect_Longitude DOUBLE," +
                "BaseChangeCorrect_Altitude DOUBLE," +
                "Satellite_Locked INT," +
                "Satellite_Tracked INT," +
                "HRMS DOUBLE," +
                "VRMS DOUBLE," +
                "PDOP DOUBLE," +
                "HDOP DOUBLE," +
                "VDOP DOUBLE," +
                "Pos_State CHAR," +
                "Pos_Type INT," +
                "Pos_Delay INT," +
                "LocalDate DATETIME," +
                "LocalTime DATETIME," +
                "UTCDate DATETIME," +
                "UTCTime DATETIME," +
                "Velocity DOUBLE," +
                "Direction DOUBLE," +
                "DistancetoBase DOUBLE," +
                "InstrumentID CHAR," +
                "Antenna_MeasureMode INT," +
                "Antenna_MeasureHeight DOUBLE," +
                "Antenna_AntennaHeight DOUBLE," +
                "Base_ID CHAR," +
                "Base_Latitude DOUBLE," +
                "Base_Longitude DOUBLE," +
                "Base_Altitude DOUBLE," +
                "CompensationType INT," +
                "Pitch DOUBLE," +
                "Roll DOUBLE," +
                "Rot DOUBLE," +
                "GyroX DOUBLE," +
                "GyroY DOUBLE," +
                "GyroZ DOUBLE," +
                "MagneticX DOUBLE," +
                "MagneticY DOUBLE," +
                "MagneticZ DOUBLE," +
                "Magnetic2X DOUBLE," +
                "Magnetic2Y DOUBLE," +
                "Magnetic2Z DOUBLE," +
                "Yaw DOUBLE," +
                "Yaw2 DOUBLE," +
                "CorrectX DOUBLE," +
                "CorrectY DOUBLE," +
                "CorrectH DOUBLE," +
                "BaseChangeCorrect_CorrectX DOUBLE DEFAULT 0," +
                "BaseChangeCorrect_CorrectY DOUBLE DEFAULT 0," +
                "BaseChangeCorrect_CorrectH DOUBLE DEFAULT 0," +
                "HostIMEI CHAR " +
            ");";


        /// <summary>
        /// Column ordinals into the current reader. They stay at -1 until InitFieldIndicesFromQuery
        /// runs, and -1 is not a valid ordinal, so GetValuesFromDB must not be called before that.
        /// </summary>
        public int iID = -1;
        public int iSub_Index = -1;
        public int iSub_Total = -1;
        public int iRecordMode = -1;
        public int iWGS84Latitude = -1;
        public int iWGS84Longitude = -1;
        public int iWGS84Altitude = -1;
        public int iUndulation = -1;
        public int iBaseChangeCorrect_Latitude = -1;
        public int iBaseChangeCorrect_Longitude = -1;
        public int iBaseChangeCorrect_Altitude = -1;
        public int iSatellite_Locked = -1;
        public int iSatellite_Tracked = -1;
        public int iHRMS = -1;
        public int iVRMS = -1;
        public int iPDOP = -1;
        public int iHDOP = -1;
        public int iVDOP = -1;
        public int iPos_State = -1;
        public int iPos_Type = -1;
        public int iPos_Delay = -1;
        public int iLocalDate = -1;
        public int iLocalTime = -1;
        public int iUTCDate = -1;
        public int iUTCTime = -1;
        public int iVelocity = -1;
        public int iDirection = -1;
        public int iDistancetoBase = -1;
        public int iInstrumentID = -1;
        public int iAntenna_MeasureMode = -1;
        public int iAntenna_MeasureHeight = -1;
        public int iAntenna_AntennaHeight = -1;
        public int iBase_ID = -1;
        public int iBase_Latitude = -1;
        public int iBase_Longitude = -1;
        public int iBase_Altitude = -1;
        public int iCompensationType = -1;
        public int iPitch = -1;
        public int iRoll = -1;
        public int iRot = -1;
        public int iGyroX = -1;
        public int iGyroY = -1;
        public int iGyroZ = -1;
        public int iMagneticX = -1;
        public int iMagneticY = -1;
        public int iMagneticZ = -1;
        public int iMagnetic2X = -1;
        public int iMagnetic2Y = -1;
        public int iMagnetic2Z = -1;
        public int iYaw = -1;
        public int iYaw2 = -1;
        public int iCorrectX = -1;
        public int iCorrectY = -1;
        public int iCorrectH = -1;
        public int iBaseChangeCorrect_CorrectX = -1;
        public int iBaseChangeCorrect_CorrectY = -1;
        public int iBaseChangeCorrect_CorrectH = -1;
        public int iHostIMEI = -1;


        // Constructors
        public Table_GPSBackup()
        {
            // Leaves every ordinal at -1; LoadAllGPSBackups resolves them itself from its own
            // reader, so this constructor suffices for that path.
            return;
        }

        /// <summary>
        /// For callers that already hold a reader over GPSBackup rows: resolving the ordinals here
        /// lets them call GetValuesFromDB directly for each row they Read.
        /// </summary>
        public Table_GPSBackup(SQLiteDataReader c)
        {
            // load the field reference indices from db
            this.InitFieldIndicesFromQuery(c);
        }

        /// <summary>
        /// Looks up each of the 58 column names once with GetOrdinal, so per-row reads index by
        /// number instead of by name. The reader must expose every one of these names, as SELECT *
        /// over GPSBackup does; a narrower SELECT cannot be used with this class.
        /// </summary>
        public void InitFieldIndicesFromQuery(SQLiteDataReader c)
        {
            // Get indices to help get values from named fields
            // For performance we only use the number indices
            // referencing the database from which we're querying.  We store these indices so we can re-utilize on multiple rows without doing it many times
            this.iID = c.GetOrdinal("ID");
            this.iSub_Index = c.GetOrdinal("Sub_Index");
            this.iSub_Total = c.GetOrdinal("Sub_Total");
            this.iRecordMode = c.GetOrdinal("RecordMode");
            this.iWGS84Latitude = c.GetOrdinal("WGS84Latitude");
            this.iWGS84Longitude = c.GetOrdinal("WGS84Longitude");
            this.iWGS84Altitude = c.GetOrdinal("WGS84Altitude");
            this.iUndulation = c.GetOrdinal("Undulation");
            this.iBaseChangeCorrect_Latitude = c.GetOrdinal("BaseChangeCorrect_Latitude");
            this.iBaseChangeCorrect_Longitude = c.GetOrdinal("BaseChangeCorrect_Longitude");
            this.iBaseChangeCorrect_Altitude = c.GetOrdinal("BaseChangeCorrect_Altitude");
            this.iSatellite_Locked = c.GetOrdinal("Satellite_Locked");
            this.iSatellite_Tracked = c.GetOrdinal("Satellite_Tracked");
            this.iHRMS = c.GetOrdinal("HRMS");
            this.iVRMS = c.GetOrdinal("VRMS");
            this.iPDOP = c.GetOrdinal("PDOP");
            this.iHDOP = c.GetOrdinal("HDOP");
            this.iVDOP = c.GetOrdinal("VDOP");
            this.iPos_State = c.GetOrdinal("Pos_State");
            this.iPos_Type = c.GetOrdinal("Pos_Type");
            this.iPos_Delay = c.GetOrdinal("Pos_Delay");
            this.iLocalDate = c.GetOrdinal("LocalDate");
            this.iLocalTime = c.GetOrdinal("LocalTime");
            this.iUTCDate = c.GetOrdinal("UTCDate");
            this.iUTCTime = c.GetOrdinal("UTCTime");
            this.iVelocity = c.GetOrdinal("Velocity");
            this.iDirection = c.GetOrdinal("Direction");
            this.iDistancetoBase = c.GetOrdinal("DistancetoBase");
            this.iInstrumentID = c.GetOrdinal("InstrumentID");
            this.iAntenna_MeasureMode = c.GetOrdinal("Antenna_MeasureMode");
            this.iAntenna_MeasureHeight = c.GetOrdinal("Antenna_MeasureHeight");
            this.iAntenna_AntennaHeight = c.GetOrdinal("Antenna_AntennaHeight");
            this.iBase_ID = c.GetOrdinal("Base_ID");
            this.iBase_Latitude = c.GetOrdinal("Base_Latitude");
            this.iBase_Longitude = c.GetOrdinal("Base_Longitude");
            this.iBase_Altitude = c.GetOrdinal("Base_Altitude");
            this.iCompensationType = c.GetOrdinal("CompensationType");
            this.iPitch = c.GetOrdinal("Pitch");
            this.iRoll = c.GetOrdinal("Roll");
            this.iRot = c.GetOrdinal("Rot");
            this.iGyroX = c.GetOrdinal("GyroX");
            this.iGyroY = c.GetOrdinal("GyroY");
            this.iGyroZ = c.GetOrdinal("GyroZ");
            this.iMagneticX = c.GetOrdinal("MagneticX");
            this.iMagneticY = c.GetOrdinal("MagneticY");
            this.iMagneticZ = c.GetOrdinal("MagneticZ");
            this.iMagnetic2X = c.GetOrdinal("Magnetic2X");
            this.iMagnetic2Y = c.GetOrdinal("Magnetic2Y");
            this.iMagnetic2Z = c.GetOrdinal("Magnetic2Z");
            this.iYaw = c.GetOrdinal("Yaw");
            this.iYaw2 = c.GetOrdinal("Yaw2");
            this.iCorrectX = c.GetOrdinal("CorrectX");
            this.iCorrectY = c.GetOrdinal("CorrectY");
            this.iCorrectH = c.GetOrdinal("CorrectH");
            this.iBaseChangeCorrect_CorrectX = c.GetOrdinal("BaseChangeCorrect_CorrectX");
            this.iBaseChangeCorrect_CorrectY = c.GetOrdinal("BaseChangeCorrect_CorrectY");
            this.iBaseChangeCorrect_CorrectH = c.GetOrdinal("BaseChangeCorrect_CorrectH");
            this.iHostIMEI = c.GetOrdinal("HostIMEI");
        }


        /// <summary>
        /// Copies the reader's current row into a new ContentValues, so the caller must have called
        /// Read() and got true first. Numeric columns use typed getters and expect a stored number.
        /// The text columns go through GetValue().ToString(), which turns a NULL (DBNull) into an
        /// empty string. Date and time columns go through SQLiteUtils helpers.
        /// </summary>
        public ContentValues GetValuesFromDB(SQLiteDataReader r)
        {
            // Declared without new, so C# definite assignment requires every field to be set below
            // before the return compiles. A field added to the struct must also get a read here.
            ContentValues v;
            // Load up values using already-determined column indices for performance reasons
            v.ID = r.GetValue(this.iID).ToString();
            v.Sub_Index = r.GetInt32(this.iSub_Index);
            v.Sub_Total = r.GetInt32(this.iSub_Total);
            v.RecordMode = r.GetInt32(this.iRecordMode);
            v.WGS84Latitude = r.GetDouble(this.iWGS84Latitude);
            v.WGS84Longitude = r.GetDouble(this.iWGS84Longitude);
            v.WGS84Altitude = r.GetDouble(this.iWGS84Altitude);
            v.Undulation = r.GetDouble(this.iUndulation);
            v.BaseChangeCorrect_Latitude = r.GetDouble(this.iBaseChangeCorrect_Latitude);
            v.BaseChangeCorrect_Longitude = r.GetDouble(this.iBaseChangeCorrect_Longitude);
            v.BaseChangeCorrect_Altitude = r.GetDouble(this.iBaseChangeCorrect_Altitude);
            v.Satellite_Locked = r.GetInt32(this.iSatellite_Locked);
            v.Satellite_Tracked = r.GetInt32(this.iSatellite_Tracked);
            v.HRMS = r.GetDouble(this.iHRMS);
            v.VRMS = r.GetDouble(this.iVRMS);
            v.PDOP = r.GetDouble(this.iPDOP);
            v.HDOP = r.GetDouble(this.iHDOP);
            v.VDOP = r.GetDouble(this.iVDOP);
            v.Pos_State = r.GetValue(this.iPos_State).ToString();
            v.Pos_Type = r.GetInt32(this.iPos_Type);
            v.Pos_Delay = r.GetInt32(this.iPos_Delay);
            // Reads the local date via SQLiteUtils.ReadDateText rather than a typed getter,
            // matching the UTC date below.
            v.LocalDate = SQLiteUtils.ReadDateText(r, this.iLocalDate);
            // Time columns use the SafeGetTime helper instead of a plain read, and the date
            // columns beside them are read as ISO date text through SQLiteUtils.ReadDateText.
            v.LocalTime = SQLiteUtils.SafeGetTime(r, iLocalTime);
            v.UTCDate = SQLiteUtils.ReadDateText(r, this.iUTCDate);
            v.UTCTime = SQLiteUtils.SafeGetTime(r, iUTCTime);
            v.Velocity = r.GetDouble(this.iVelocity);
            v.Direction = r.GetDouble(this.iDirection);
            v.DistancetoBase = r.GetDouble(this.iDistancetoBase);
            v.InstrumentID = r.GetValue(this.iInstrumentID).ToString();
            v.Antenna_MeasureMode = r.GetInt32(this.iAntenna_MeasureMode);
            v.Antenna_MeasureHeight = r.GetDouble(this.iAntenna_MeasureHeight);
            v.Antenna_AntennaHeight = r.GetDouble(this.iAntenna_AntennaHeight);
            v.Base_ID = r.GetValue(this.iBase_ID).ToString();
            v.Base_Latitude = r.GetDouble(this.iBase_Latitude);
            v.Base_Longitude = r.GetDouble(this.iBase_Longitude);
            v.Base_Altitude = r.GetDouble(this.iBase_Altitude);
            v.CompensationType = r.GetInt32(this.iCompensationType);
            v.Pitch = r.GetDouble(this.iPitch);
            v.Roll = r.GetDouble(this.iRoll);
            v.Rot = r.GetDouble(this.iRot);
            v.GyroX = r.GetDouble(this.iGyroX);
            v.GyroY = r.GetDouble(this.iGyroY);
            v.GyroZ = r.GetDouble(this.iGyroZ);
            v.MagneticX = r.GetDouble(this.iMagneticX);
            v.MagneticY = r.GetDouble(this.iMagneticY);
            v.MagneticZ = r.GetDouble(this.iMagneticZ);
            v.Magnetic2X = r.GetDouble(this.iMagnetic2X);
            v.Magnetic2Y = r.GetDouble(this.iMagnetic2Y);
            v.Magnetic2Z = r.GetDouble(this.iMagnetic2Z);
            v.Yaw = r.GetDouble(this.iYaw);
            v.Yaw2 = r.GetDouble(this.iYaw2);
            v.CorrectX = r.GetDouble(this.iCorrectX);
            v.CorrectY = r.GetDouble(this.iCorrectY);
            v.CorrectH = r.GetDouble(this.iCorrectH);
            v.BaseChangeCorrect_CorrectX = r.GetDouble(this.iBaseChangeCorrect_CorrectX);
            v.BaseChangeCorrect_CorrectY = r.GetDouble(this.iBaseChangeCorrect_CorrectY);
            v.BaseChangeCorrect_CorrectH = r.GetDouble(this.iBaseChangeCorrect_CorrectH);
            v.HostIMEI = r.GetValue(this.iHostIMEI).ToString();

            return v;
        }


        /// <summary>
        /// Builds the dictionary key for one backup row. For example, setId "A7", index 2 and total
        /// 5 give "A7:2:5". A null setId is formatted as empty text, giving ":2:5".
        /// </summary>
        public static string MakeMarkerForGPSBackupDictionary(string setId, int index, int total)
        {
            return String.Format("{0}:{1}:{2}", setId, index, total);
        }

        /// <summary>
        /// Returns a new dictionary of the set's rows, keyed by MakeMarkerForGPSBackupDictionary.
        /// When limitToFirstAndLast is false, every row of the set is returned. When it is true,
        /// only rows at the minimum and maximum Sub_Index are returned. Both branches share the
        /// same read loop and differ only in the SQL they run.
        /// </summary>
        public IDictionary<string, ContentValues> LoadAllGPSBackups(string setId, SQLiteConnection sqlDB, Boolean limitToFirstAndLast)
        {
            IDictionary<string, ContentValues> v = new Dictionary<string, ContentValues>();

            // Full load: every row whose ID equals setId, in ascending Sub_Index.
            if( ! limitToFirstAndLast)
            {
                // The set ID is bound as a parameter rather than spliced into the text, so any
                // characters in it are compared literally.
                string q1 = "SELECT * FROM GPSBackup WHERE ID = @setId ORDER BY Sub_Index;";
                SQLiteCommand c1 = sqlDB.CreateCommand();
                c1.CommandText = q1;
                c1.CommandType = CommandType.Text;
                // A null setId is bound as empty text, so it matches rows whose ID is the empty
                // string, not NULL IDs.
                c1.Parameters.AddWithValue("@setId", setId ?? "");
                // When no row matches, the returned dictionary is empty; callers must treat an
                // empty result as "no backup for this set".
                using (SQLiteDataReader dr1 = c1.ExecuteReader())
                if (dr1 != null && dr1.HasRows)
                {
                    // Should only have to do this once...
                    this.InitFieldIndicesFromQuery(dr1);
                    // Rows arrive ordered by Sub_Index, so they are added in ascending index
                    // order. The dictionary itself does not promise to enumerate in that order.
                    while (dr1.Read())
                    {
                        // load the row we're on to work with...
                        ContentValues cVal = this.GetValuesFromDB(dr1);
                        // The key is built from the setId argument, not from cVal.ID, so keys
                        // share the caller's spelling of the ID.
                        string tag = Table_GPSBackup.MakeMarkerForGPSBackupDictionary(setId, cVal.Sub_Index, cVal.Sub_Total);

                        // Dictionary.Add throws ArgumentException on a repeated key. Two rows of
                        // one set with equal Sub_Index and Sub_Total therefore end the load with
                        // an exception instead of one overwriting the other.
                        v.Add(tag, cVal);
                    }
                }
                // The command is disposed on the normal path only; an exception in the loop skips
                // its Dispose.
                c1.Dispose();
            }
            else
            {
                // Each subquery finds the set's lowest or highest Sub_Index. The outer filter
                // repeats ID = @setId because the index value alone would also match rows of other
                // sets. For indices 0,1,2,3 it returns the rows at 0 and 3. With a single index
                // value both sides match the same rows, which OR returns once. Every row sharing
                // the minimum or maximum index comes back. For an unknown set, MIN and MAX are
                // NULL and nothing matches.
                string q2 = "SELECT * FROM GPSBackup WHERE (Sub_Index = (SELECT MIN(Sub_Index) FROM GPSBackup WHERE ID = @setId) "
                                 + "AND ID = @setId) OR (Sub_Index = (SELECT MAX(Sub_Index) FROM GPSBackup WHERE ID = @setId) "
                                 + "AND ID = @setId) ORDER BY Sub_Index;";
                SQLiteCommand c2 = sqlDB.CreateCommand();
                c2.CommandText = q2;
                c2.CommandType = CommandType.Text;
                c2.Parameters.AddWithValue("@setId", setId ?? "");
                // Same read loop as the full load; the dictionary then holds at most the end rows,
                // unless several rows share an end index.
                using (SQLiteDataReader dr2 = c2.ExecuteReader())
                if (dr2 != null && dr2.HasRows)
                {
                    // Set of indices into incoming set can be cached on first query.
                    this.InitFieldIndicesFromQuery(dr2);
                    // As in the full load, rows come back in ascending Sub_Index, and a repeated
                    // key throws from Add.
                    while (dr2.Read())
                    {
                        // load the row we're on to work with...
                        ContentValues cVal = this.GetValuesFromDB(dr2);
                        string tag = Table_GPSBackup.MakeMarkerForGPSBackupDictionary(setId, cVal.Sub_Index, cVal.Sub_Total);

                        v.Add(tag, cVal);
                    }
                }

                c2.Dispose();
            }

            // Empty when the set has no rows; callers must handle that case, as
            // ExtractFirstAndLastFromGPSBackupDictionary does.
            return v;
        }

        /// <summary>
        /// Finds, by comparing Sub_Index and not by enumeration order, the record with the lowest
        /// index (v1) and the highest (v2). It returns false with both outputs default-loaded with
        /// an empty ID when the dictionary is empty. Otherwise it returns true; with a single
        /// entry, v1 and v2 are copies of the same record.
        /// </summary>
        public Boolean ExtractFirstAndLastFromGPSBackupDictionary(IDictionary<string, ContentValues> gbDictionary, out ContentValues v1, out ContentValues v2)
        {
            // The outputs get LoadDefaults values rather than raw zeroed structs, so callers that
            // ignore the false result still see filled text fields.
            if(gbDictionary.Count == 0)
            {
                v1 = new ContentValues();
                v1.LoadDefaults("");

                v2 = new ContentValues();
                v2.LoadDefaults("");
                return false;
            }

            // Marks whether the first record has been seen; it seeds both ends so later
            // comparisons have a baseline.
            Boolean first = false;
            v1 = new ContentValues();
            v2 = new ContentValues();

            // Walks every entry without assuming any order. For indices visited as 2, 0, 5: after
            // 2, v1=v2=2; 0 is below 2, so v1=0; 5 is not below 0 but is above 2, so v2=5.
            foreach(var pair in gbDictionary)
            {
                ContentValues cv1 = pair.Value;

                if (!first)
                {
                    first = true;
                    v1 = cv1;       // on first pass, set both to value of first record.
                    v2 = cv1;
                }
                else if(cv1.Sub_Index < v1.Sub_Index)
                {
                    v1 = cv1;
                }
                else if(cv1.Sub_Index > v2.Sub_Index)
                {
                    v2 = cv1;
                }
            }

            // Reached only with at least one entry, so both outputs hold real records from the
            // dictionary.
            return true;
        }
    }
}
