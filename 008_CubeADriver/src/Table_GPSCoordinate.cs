/*
 * Maps rows of the GPSCoordinate SQLite table to an in-memory record and back out as a dictionary.
 * The class holds the table's CREATE statement, a value struct for one row, and one column-ordinal
 * field per column. The ordinals must be resolved from a live reader by InitFieldIndicesFromQuery
 * before GetValuesFromDB can read rows by position. LoadAllGPSCoordinates runs a query, resolves
 * the ordinals once from its result set, then reads every row into a dictionary keyed by ID.
 */
namespace CubeADriver
{
    using System.Collections.Generic;
    using System.Data;
    using System.Data.SQLite;

    /// <summary>
    /// Each entry in here is a distinct gps coordinate captured (both good and bad).
    /// </summary>
    public class Table_GPSCoordinate
    {
        /// <summary>
        /// Column names here must match the names passed to GetOrdinal in
        /// InitFieldIndicesFromQuery, so renaming or adding a column means changing both places and
        /// the ContentValues struct. ID is declared NOT NULL but has no primary key or unique
        /// constraint, so the table can hold several rows with the same ID; LoadAllGPSCoordinates
        /// copes with that by keeping one per ID. Only the three BaseChangeCorrect_Correct* columns
        /// carry a DEFAULT of 0.
        /// </summary>
        public static string TableCreateSQL = "CREATE TABLE GPSCoordinate (ID CHAR NOT NULL,Sub_Index INT,Sub_Total INT,RecordMode INT,WGS84Latitude DOUBLE,WGS84Longitude DOUBLE,WGS84Altitude DOUBLE,Undulation DOUBLE,BaseChangeCorrect_Latitude DOUBLE,BaseChangeCorrect_Longitude DOUBLE,BaseChangeCorrect_Altitude DOUBLE,Satellite_Locked INT,Satellite_Tracked INT,HRMS DOUBLE,VRMS DOUBLE,PDOP DOUBLE,HDOP DOUBLE,VDOP DOUBLE,Pos_State CHAR,Pos_Type INT,Pos_Delay INT,LocalDate DATETIME,LocalTime DATETIME,UTCDate DATETIME,UTCTime DATETIME,Velocity DOUBLE,Direction DOUBLE,DistancetoBase DOUBLE,InstrumentID CHAR,Antenna_MeasureMode INT,Antenna_MeasureHeight DOUBLE,Antenna_AntennaHeight DOUBLE,Base_ID CHAR,Base_Latitude DOUBLE,Base_Longitude DOUBLE,Base_Altitude DOUBLE,CompensationType INT,Pitch DOUBLE,Roll DOUBLE,Rot DOUBLE,GyroX DOUBLE,GyroY DOUBLE,GyroZ DOUBLE,MagneticX DOUBLE,MagneticY DOUBLE,MagneticZ DOUBLE,Magnetic2X DOUBLE,Magnetic2Y DOUBLE,Magnetic2Z DOUBLE,Yaw DOUBLE,Yaw2 DOUBLE,CorrectX DOUBLE,CorrectY DOUBLE,CorrectH DOUBLE,BaseChangeCorrect_CorrectX DOUBLE DEFAULT 0,BaseChangeCorrect_CorrectY DOUBLE DEFAULT 0,BaseChangeCorrect_CorrectH DOUBLE DEFAULT 0 ,HostIMEI CHAR);";

        /// <summary>
        /// One table row held as a value type, with one field per column of the same name. Because
        /// it is a struct, a copy taken from the dictionary returned by LoadAllGPSCoordinates is
        /// independent, and editing it does not change the stored entry. CHAR and DATETIME columns
        /// are held as strings.
        /// </summary>
        public struct ContentValues
        {
            /// <summary>
            /// Used as the dictionary key in LoadAllGPSCoordinates, so rows sharing an ID collapse
            /// to a single entry there.
            /// </summary>
            public string     ID;
            public int        Sub_Index;
            public int        Sub_Total;
            public int        RecordMode;
            public double     WGS84Latitude;
            public double     WGS84Longitude;
            public double     WGS84Altitude;
            public double     Undulation;
            public double     BaseChangeCorrect_Latitude;
            public double     BaseChangeCorrect_Longitude;
            public double     BaseChangeCorrect_Altitude;
            public int        Satellite_Locked;
            public int        Satellite_Tracked;
            public double     HRMS;
            public double     VRMS;
            public double     PDOP;
            public double     HDOP;
            public double     VDOP;
            public string     Pos_State;
            public int        Pos_Type;
            public int        Pos_Delay;
            /// <summary>
            /// The four date and time fields are text, filled on read through the SQLiteUtils
            /// helpers rather than the reader's typed getters.
            /// </summary>
            public string     LocalDate;
            public string     LocalTime;
            public string     UTCDate;
            public string     UTCTime;
            public double     Velocity;
            public double     Direction;
            public double     DistancetoBase;
            public string     InstrumentID;
            public int        Antenna_MeasureMode;
            public double     Antenna_MeasureHeight;
            public double     Antenna_AntennaHeight;
            public string     Base_ID;
            public double     Base_Latitude;
            public double     Base_Longitude;
            public double     Base_Altitude;
            public int        CompensationType;
            public double     Pitch;
            public double     Roll;
            public double     Rot;
            public double     GyroX;
            public double     GyroY;
            public double     GyroZ;
            public double     MagneticX;
            public double     MagneticY;
            public double     MagneticZ;
            public double     Magnetic2X;
            public double     Magnetic2Y;
            public double     Magnetic2Z;
            public double     Yaw;
            public double     Yaw2;
            public double     CorrectX;
            public double     CorrectY;
            public double     CorrectH;
            public double     BaseChangeCorrect_CorrectX;
            public double     BaseChangeCorrect_CorrectY;
            public double     BaseChangeCorrect_CorrectH;
            public string     HostIMEI;

            /// <summary>
            /// Assigns every field, so a struct declared without new is fully usable after this
            /// call. ID comes from the argument. Numeric fields become 0, text fields become fixed
            /// placeholders or empty strings.
            /// </summary>
            public void LoadDefaults(string id)
            {
                this.ID = id;
                this.Sub_Index = 0;
                this.Sub_Total = 0;
                this.RecordMode = 0;
                this.WGS84Latitude = 0;
                this.WGS84Longitude = 0;
                this.WGS84Altitude = 0;
                this.Undulation = 0;
                this.BaseChangeCorrect_Latitude = 0;
                this.BaseChangeCorrect_Longitude = 0;
                this.BaseChangeCorrect_Altitude = 0;
                this.Satellite_Locked = 0;
                this.Satellite_Tracked = 0;
                this.HRMS = 0;
                this.VRMS = 0;
                this.PDOP = 0;
                this.HDOP = 0;
                this.VDOP = 0;
                // Pos_State starts as the text "SINGLE" rather than empty, so a record built from
                // defaults always carries a non-empty state.
                this.Pos_State = "SINGLE";
                this.Pos_Type = 0;
                this.Pos_Delay = 0;
                // Dates and times get fixed placeholder text, dates in year-month-day form and
                // times as midnight in hours:minutes:seconds, instead of being left null.
                this.LocalDate = "2018-01-01";
                this.LocalTime = "00:00:00";
                this.UTCDate = "2018-01-01";
                this.UTCTime = "00:00:00";
                this.Velocity = 0;
                this.Direction = 0;
                this.DistancetoBase = 0;
                this.InstrumentID = "";
                this.Antenna_MeasureMode = 0;
                this.Antenna_MeasureHeight = 0;
                this.Antenna_AntennaHeight = 0;
                // Base_ID defaults to the text "Base", while InstrumentID and HostIMEI default to
                // empty strings.
                this.Base_ID = "Base";
                this.Base_Latitude = 0;
                this.Base_Longitude = 0;
                this.Base_Altitude = 0;
                this.CompensationType = 0;
                this.Pitch = 0;
                this.Roll = 0;
                this.Rot = 0;
                this.GyroX = 0;
                this.GyroY = 0;
                this.GyroZ = 0;
                this.MagneticX = 0;
                this.MagneticY = 0;
                this.MagneticZ = 0;
                this.Magnetic2X = 0;
                this.Magnetic2Y = 0;
                this.Magnetic2Z = 0;
                this.Yaw = 0;
                this.Yaw2 = 0;
                this.CorrectX = 0;
                this.CorrectY = 0;
                this.CorrectH = 0;
                this.BaseChangeCorrect_CorrectX = 0;
                this.BaseChangeCorrect_CorrectY = 0;
                this.BaseChangeCorrect_CorrectH = 0;
                this.HostIMEI = "";
            }
        }

        /// <summary>
        /// Each of these holds the zero-based position, in the current reader's result set, of the
        /// column with the matching name. They are only valid for a result set whose column layout
        /// matches the one they were resolved from.
        /// </summary>
        public int iID;
        public int iSub_Index;
        public int iSub_Total;
        public int iRecordMode;
        public int iWGS84Latitude;
        public int iWGS84Longitude;
        public int iWGS84Altitude;
        public int iUndulation;
        public int iBaseChangeCorrect_Latitude;
        public int iBaseChangeCorrect_Longitude;
        public int iBaseChangeCorrect_Altitude;
        public int iSatellite_Locked;
        public int iSatellite_Tracked;
        public int iHRMS;
        public int iVRMS;
        public int iPDOP;
        public int iHDOP;
        public int iVDOP;
        public int iPos_State;
        public int iPos_Type;
        public int iPos_Delay;
        public int iLocalDate;
        public int iLocalTime;
        public int iUTCDate;
        public int iUTCTime;
        public int iVelocity;
        public int iDirection;
        public int iDistancetoBase;
        public int iInstrumentID;
        public int iAntenna_MeasureMode;
        public int iAntenna_MeasureHeight;
        public int iAntenna_AntennaHeight;
        public int iBase_ID;
        public int iBase_Latitude;
        public int iBase_Longitude;
        public int iBase_Altitude;
        public int iCompensationType;
        public int iPitch;
        public int iRoll;
        public int iRot;
        public int iGyroX;
        public int iGyroY;
        public int iGyroZ;
        public int iMagneticX;
        public int iMagneticY;
        public int iMagneticZ;
        public int iMagnetic2X;
        public int iMagnetic2Y;
        public int iMagnetic2Z;
        public int iYaw;
        public int iYaw2;
        public int iCorrectX;
        public int iCorrectY;
        public int iCorrectH;
        public int iBaseChangeCorrect_CorrectX;
        public int iBaseChangeCorrect_CorrectY;
        public int iBaseChangeCorrect_CorrectH;
        public int iHostIMEI;

        /// <summary>
        /// Sets every ordinal to -1, meaning no column has been resolved yet. An instance made this
        /// way must call InitFieldIndicesFromQuery before GetValuesFromDB; LoadAllGPSCoordinates
        /// does that itself.
        /// </summary>
        public Table_GPSCoordinate()
        {
            this.iID = -1;
            this.iSub_Index = -1;
            this.iSub_Total = -1;
            this.iRecordMode = -1;
            this.iWGS84Latitude = -1;
            this.iWGS84Longitude = -1;
            this.iWGS84Altitude = -1;
            this.iUndulation = -1;
            this.iBaseChangeCorrect_Latitude = -1;
            this.iBaseChangeCorrect_Longitude = -1;
            this.iBaseChangeCorrect_Altitude = -1;
            this.iSatellite_Locked = -1;
            this.iSatellite_Tracked = -1;
            this.iHRMS = -1;
            this.iVRMS = -1;
            this.iPDOP = -1;
            this.iHDOP = -1;
            this.iVDOP = -1;
            this.iPos_State = -1;
            this.iPos_Type = -1;
            this.iPos_Delay = -1;
            this.iLocalDate = -1;
            this.iLocalTime = -1;
            this.iUTCDate = -1;
            this.iUTCTime = -1;
            this.iVelocity = -1;
            this.iDirection = -1;
            this.iDistancetoBase = -1;
            this.iInstrumentID = -1;
            this.iAntenna_MeasureMode = -1;
            this.iAntenna_MeasureHeight = -1;
            this.iAntenna_AntennaHeight = -1;
            this.iBase_ID = -1;
            this.iBase_Latitude = -1;
            this.iBase_Longitude = -1;
            this.iBase_Altitude = -1;
            this.iCompensationType = -1;
            this.iPitch = -1;
            this.iRoll = -1;
            this.iRot = -1;
            this.iGyroX = -1;
            this.iGyroY = -1;
            this.iGyroZ = -1;
            this.iMagneticX = -1;
            this.iMagneticY = -1;
            this.iMagneticZ = -1;
            this.iMagnetic2X = -1;
            this.iMagnetic2Y = -1;
            this.iMagnetic2Z = -1;
            this.iYaw = -1;
            this.iYaw2 = -1;
            this.iCorrectX = -1;
            this.iCorrectY = -1;
            this.iCorrectH = -1;
            this.iBaseChangeCorrect_CorrectX = -1;
            this.iBaseChangeCorrect_CorrectY = -1;
            this.iBaseChangeCorrect_CorrectH = -1;
            this.iHostIMEI = -1;
        }

        /// <summary>
        /// Resolves the ordinals straight away from the given reader, so GetValuesFromDB can be
        /// used on that reader's rows without a further call.
        /// </summary>
        public Table_GPSCoordinate(SQLiteDataReader c)
        {
            this.InitFieldIndicesFromQuery(c);
        }

        /// <summary>
        /// Looks up each column position by name with GetOrdinal, so every column listed here must
        /// be present in the reader's result set. Position depends on the query: a SELECT that
        /// lists columns in another order yields different ordinals. Each call overwrites the
        /// previous values on this instance.
        /// </summary>
        public void InitFieldIndicesFromQuery(SQLiteDataReader c)
        {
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
        /// Reads the row the reader is currently on, so Read must already have returned true.
        /// Numeric columns use the typed getters at the stored ordinals. CHAR columns go through
        /// GetValue().ToString(), so any stored value becomes text and a database NULL becomes an
        /// empty string, because DBNull converts to an empty string.
        /// </summary>
        public ContentValues GetValuesFromDB(SQLiteDataReader r)
        {
            // Declared without new, so C# requires every struct field to be assigned below before
            // the return. A field added to ContentValues without a matching line here will not
            // compile.
            ContentValues cv;

            // ID, Pos_State, InstrumentID, Base_ID and HostIMEI are read through GetValue and
            // ToString rather than GetString.
            cv.ID = r.GetValue(this.iID).ToString();
            cv.Sub_Index = r.GetInt32(this.iSub_Index);
            cv.Sub_Total = r.GetInt32(this.iSub_Total);
            cv.RecordMode = r.GetInt32(this.iRecordMode);
            cv.WGS84Latitude = r.GetDouble(this.iWGS84Latitude);
            cv.WGS84Longitude = r.GetDouble(this.iWGS84Longitude);
            cv.WGS84Altitude = r.GetDouble(this.iWGS84Altitude);
            cv.Undulation = r.GetDouble(this.iUndulation);
            cv.BaseChangeCorrect_Latitude = r.GetDouble(this.iBaseChangeCorrect_Latitude);
            cv.BaseChangeCorrect_Longitude = r.GetDouble(this.iBaseChangeCorrect_Longitude);
            cv.BaseChangeCorrect_Altitude = r.GetDouble(this.iBaseChangeCorrect_Altitude);
            cv.Satellite_Locked = r.GetInt32(this.iSatellite_Locked);
            cv.Satellite_Tracked = r.GetInt32(this.iSatellite_Tracked);
            cv.HRMS = r.GetDouble(this.iHRMS);
            cv.VRMS = r.GetDouble(this.iVRMS);
            cv.PDOP = r.GetDouble(this.iPDOP);
            cv.HDOP = r.GetDouble(this.iHDOP);
            cv.VDOP = r.GetDouble(this.iVDOP);
            cv.Pos_State = r.GetValue(this.iPos_State).ToString();
            cv.Pos_Type = r.GetInt32(this.iPos_Type);
            cv.Pos_Delay = r.GetInt32(this.iPos_Delay);
            // LocalDate and UTCDate are produced by SQLiteUtils.ReadDateText, and LocalTime and
            // UTCTime by SQLiteUtils.SafeGetTime, each given the reader and the resolved column
            // ordinal and returning the string stored in the struct.
            cv.LocalDate = SQLiteUtils.ReadDateText(r, this.iLocalDate);
            cv.LocalTime = SQLiteUtils.SafeGetTime(r, this.iLocalTime);
            cv.UTCDate = SQLiteUtils.ReadDateText(r, this.iUTCDate);
            cv.UTCTime = SQLiteUtils.SafeGetTime(r, this.iUTCTime);
            cv.Velocity = r.GetDouble(this.iVelocity);
            cv.Direction = r.GetDouble(this.iDirection);
            cv.DistancetoBase = r.GetDouble(this.iDistancetoBase);
            cv.InstrumentID = r.GetValue(this.iInstrumentID).ToString();
            cv.Antenna_MeasureMode = r.GetInt32(this.iAntenna_MeasureMode);
            cv.Antenna_MeasureHeight = r.GetDouble(this.iAntenna_MeasureHeight);
            cv.Antenna_AntennaHeight = r.GetDouble(this.iAntenna_AntennaHeight);
            cv.Base_ID = r.GetValue(this.iBase_ID).ToString();
            cv.Base_Latitude = r.GetDouble(this.iBase_Latitude);
            cv.Base_Longitude = r.GetDouble(this.iBase_Longitude);
            cv.Base_Altitude = r.GetDouble(this.iBase_Altitude);
            cv.CompensationType = r.GetInt32(this.iCompensationType);
            cv.Pitch = r.GetDouble(this.iPitch);
            cv.Roll = r.GetDouble(this.iRoll);
            cv.Rot = r.GetDouble(this.iRot);
            cv.GyroX = r.GetDouble(this.iGyroX);
            cv.GyroY = r.GetDouble(this.iGyroY);
            cv.GyroZ = r.GetDouble(this.iGyroZ);
            cv.MagneticX = r.GetDouble(this.iMagneticX);
            cv.MagneticY = r.GetDouble(this.iMagneticY);
            cv.MagneticZ = r.GetDouble(this.iMagneticZ);
            cv.Magnetic2X = r.GetDouble(this.iMagnetic2X);
            cv.Magnetic2Y = r.GetDouble(this.iMagnetic2Y);
            cv.Magnetic2Z = r.GetDouble(this.iMagnetic2Z);
            cv.Yaw = r.GetDouble(this.iYaw);
            cv.Yaw2 = r.GetDouble(this.iYaw2);
            cv.CorrectX = r.GetDouble(this.iCorrectX);
            cv.CorrectY = r.GetDouble(this.iCorrectY);
            cv.CorrectH = r.GetDouble(this.iCorrectH);
            cv.BaseChangeCorrect_CorrectX = r.GetDouble(this.iBaseChangeCorrect_CorrectX);
            cv.BaseChangeCorrect_CorrectY = r.GetDouble(this.iBaseChangeCorrect_CorrectY);
            cv.BaseChangeCorrect_CorrectH = r.GetDouble(this.iBaseChangeCorrect_CorrectH);
            cv.HostIMEI = r.GetValue(this.iHostIMEI).ToString();

            return cv;
        }

        /// <summary>
        /// Returns every loaded coordinate keyed by ID, or an empty dictionary when the query
        /// yields no rows. The connection must be open, since ExecuteReader runs on it directly.
        /// excludeDeleted chooses between all rows and only rows referenced by an undeleted Point.
        /// </summary>
        public IDictionary<string, ContentValues> LoadAllGPSCoordinates(bool excludeDeleted, SQLiteConnection sqlDB)
        {
            IDictionary<string, ContentValues> results = new Dictionary<string, ContentValues>();

            string query;

            // With excludeDeleted false, every GPSCoordinate row is returned, including those no
            // Point refers to.
            if (!excludeDeleted)
            {
                query = "SELECT * FROM GPSCoordinate;";
            }
            else
            {
                // The inner join keeps only coordinates whose ID equals some Point.GPSID where
                // that Point has DeleteSign 0. A coordinate with no such Point is dropped. A
                // coordinate matched by two undeleted Points comes back as two rows, which the ID
                // check below collapses into one entry. Selecting GPSCoordinate.* keeps Point's
                // columns out of the result, so the column names looked up by ordinal are not
                // duplicated.
                query = "SELECT GPSCoordinate.* FROM GPSCoordinate INNER JOIN Point ON (Point.GPSID = GPSCoordinate.ID) AND (Point.DeleteSign = 0);";
            }

            // The using blocks dispose the command and the reader even if reading a row throws,
            // leaving the connection itself open for the caller.
            using (SQLiteCommand command = sqlDB.CreateCommand())
            {
                command.CommandText = query;
                command.CommandType = System.Data.CommandType.Text;
                using (SQLiteDataReader reader = command.ExecuteReader())
                {
                    // Skipping empty results means ordinals are only resolved when at least one
                    // row exists. For example, if no Point has DeleteSign 0, the join yields no
                    // rows and the empty dictionary is returned with the ordinal fields left
                    // unchanged.
                    if ( reader != null && reader.HasRows == true)
                    {
                        // Ordinals are resolved once per query rather than per row, overwriting
                        // whatever this instance held before. This is required because the two
                        // queries above may not place columns at the same positions as an earlier
                        // reader.
                        this.InitFieldIndicesFromQuery(reader);

                        while(reader.Read())
                        {
                            ContentValues iter = GetValuesFromDB(reader);

                            // When several rows share an ID, the last one read replaces the
                            // earlier ones. For example, rows r1 then r2 both with ID "A" leave r2
                            // under "A". Since neither query has ORDER BY, which duplicate ends up
                            // last is not fixed by SQL.
                            if (results.ContainsKey(iter.ID) == true)
                            {
                                results[iter.ID] = iter;
                            }
                            else
                            {
                                results.Add(iter.ID, iter);
                            }
                        }
                    }
                }
            }

            // The dictionary is built fresh on each call and is never null, even when nothing was
            // read.
            return results;
        }
    }
}
