/*
 * Converts single values to and from text, with dates and numbers in fixed en-US formatting, and
 * maps between byte and character arrays; it also defines the shared opcode list.
 * ConvertObjectToString and ConvertStringToObject form a matched pair: booleans go out as "1" or
 * "0", and only "0" reads back as false. Both catch every exception, log its message to disk and
 * return an empty string. The array helpers do not catch anything. OpcodeEnum numbers question
 * codes below 100 and answer codes from 100 up, in blocks of ten per subject.
 */
using System;
using LibErrorLoggerNet2;
using System.Globalization;
using Microsoft.VisualBasic;

namespace LibRemoteDataService
{
    /// <summary>
    /// класс с общими данными для протокола TCP
    /// </summary>
    public class LibTcpNet
    {
        public const string HEADER = "<<";
        public const string TRAILER = ">>";
        public const char SEP = '~';

        /// <summary>
        /// Преобразует объект в строку
        /// </summary>
        /// <param name="Source"></param>
        /// <returns></returns>
        public static string ConvertObjectToString(object Source)
        {
            string tmp;
            try
            {
                // A null Source throws NullReferenceException here, which the catch turns into a
                // logged error and an empty result.
                if(Source.GetType() == typeof(DBNull))
                {
                    tmp = "";
                }
                else if(Source.GetType() == typeof(DateTime))
                {
                    CultureInfo ciEN = new CultureInfo("en-US");
                    // en-US "G" gives month/day/year with 12-hour time and AM/PM, whatever the
                    // machine's own culture is; ConvertStringToObject parses it back with the same
                    // culture.
                    tmp = ((DateTime)Source).ToString("G", ciEN.DateTimeFormat);
                }
                else if(Source.GetType() == typeof(decimal) || Source.GetType() == typeof(double) ||
                    Source.GetType() == typeof(float))
                {
                    CultureInfo ciEN = new CultureInfo("en-US");
                    // Double and float pass through decimal first, so NaN, infinity or a magnitude
                    // beyond decimal's range throws OverflowException and yields "". For example
                    // 2.5f becomes "2.5", always with a '.' separator.
                    tmp = Convert.ToDecimal(Source).ToString("G", ciEN.NumberFormat);
                }
                else if(Source.GetType() == typeof(bool))
                {
                    // Writes "1"/"0", which ConvertStringToObject reads back, since any text other
                    // than "0" becomes true.
                    if((bool)Source == true)
                    {
                        tmp = "1";
                    }
                    else
                    {
                        tmp = "0";
                    }
                }
                else if(Source.GetType() == typeof(char) || Source.GetType() == typeof(string))
                {
                    tmp = Source.ToString();
                }
                else
                {
                    // Every other type, including enums, is written as its Int64 value. For
                    // example OpcodeEnum.OP_Q_PLANT_READ becomes "31". A ulong above long.MaxValue
                    // or a type Convert cannot handle throws and yields "".
                    tmp = Convert.ToInt64(Source).ToString();
                }
            }
            catch (Exception exc)
            {
                string logResult = "";
                LibErrorLogToDiskNet2.Log(exc.Message, true, ref logResult);
                tmp = "";
            }
            return tmp;
        }

        /// <summary>
        /// преобразует строку в ее значение
        /// </summary>
        /// <param name="Source">строка</param>
        /// <param name="ObjType">тип</param>
        /// <returns>преобразованное значение типа Object</returns>
        public static object ConvertStringToObject(string Source, System.Type ObjType)
        {
            object tmp;
            try
            {
                // This default is returned for any type not matched below, so the result can be a
                // string even when another type was asked for.
                tmp = "";
                if (ObjType == typeof(DateTime))
                {
                    CultureInfo ciEN = new CultureInfo("en-US");
                    tmp = DateTime.Parse(Source, ciEN.DateTimeFormat);
                }
                else if (ObjType == typeof(Decimal))
                {
                    CultureInfo ciEN = new CultureInfo("en-US");
                    tmp = decimal.Parse(Source, ciEN.NumberFormat);
                }
                else if (ObjType == typeof(Double))
                {
                    CultureInfo ciEN = new CultureInfo("en-US");
                    tmp = double.Parse(Source, ciEN.NumberFormat);
                }
                else if (ObjType == typeof(Single))
                {
                    CultureInfo ciEN = new CultureInfo("en-US");
                    tmp = float.Parse(Source, ciEN.NumberFormat);
                }
                else if (ObjType == typeof(Int64))
                {
                    CultureInfo ciEN = new CultureInfo("en-US");
                    // Values outside the target type's range throw OverflowException and come back
                    // as "". For example "40000" parsed as Int16 fails.
                    tmp = Int64.Parse(Source, ciEN.NumberFormat);
                }
                else if (ObjType == typeof(Int32))
                {
                    CultureInfo ciEN = new CultureInfo("en-US");
                    tmp = Int32.Parse(Source, ciEN.NumberFormat);
                }
                else if (ObjType == typeof(Int16))
                {
                    CultureInfo ciEN = new CultureInfo("en-US");
                    tmp = Int16.Parse(Source, ciEN.NumberFormat);
                }
                else if (ObjType == typeof(byte))
                {
                    tmp = byte.Parse(Source);
                }
                else if (ObjType == typeof(bool))
                {
                    // A null Source counts as "", and "" is not "0", so it reads as true. The
                    // empty string written for DBNull therefore reads back as true.
                    if (String.Compare(Source ?? "", "0", StringComparison.Ordinal) != 0)
                    {
                        tmp = true;
                    }
                    else
                    {
                        tmp = false;
                    }
                }
                else if (ObjType == typeof(char))
                {
                    // Only the first character is kept. An empty string throws
                    // IndexOutOfRangeException, and the catch turns it into "".
                    tmp = Source.ToCharArray()[0];
                }
                else if (ObjType == typeof(string))
                {
                    // The text is returned unchanged; a null Source stays null.
                    tmp = Source;
                }
            }
            catch (Exception exc)
            {
                string logResult = "";
                LibErrorLogToDiskNet2.Log(exc.Message, true, ref logResult);
                tmp = "";
            }
            return tmp;
        }

        /// <summary>
        /// массив из байт в массив символов
        /// </summary>
        /// <param name="ByteArray">массив байт</param>
        /// <returns>массив символов</returns>
        public static char[] ByteArrayToCharArray(byte[] ByteArray)
        {
                char[] tmp;
                // Length - 1 + 1 is just Length. An empty input gives an empty array, and the loop
                // below does not run because GetUpperBound(0) is -1.
                tmp = new char[ByteArray.Length - 1 + 1];

                for (int i = (ByteArray.GetUpperBound(0)), i_pos = 0; i_pos <= i; i_pos++)
                {
                    // Each byte becomes exactly one character, so the output has the same length
                    // as the input.
                    tmp[i_pos] = Strings.Chr(ByteArray[i_pos]);
                }

                return tmp;
        }

        /// <summary>
        /// массив из символов в массив байт
        /// </summary>
        /// <param name="CharArray">массив символов</param>
        /// <returns>массив байт</returns>
        public static byte[] CharArrayToByteArray(char[] CharArray)
        {
                byte[] tmp;
                tmp = new byte[CharArray.Length - 1 + 1];

                for (int i = (CharArray.GetUpperBound(0)), i_pos = 0; i_pos <= i; i_pos++)
                {
                    // The checked cast throws OverflowException when Asc returns a value outside
                    // 0–255. There is no catch here, so the exception reaches the caller.
                    tmp[i_pos] = checked((byte)(Strings.Asc(CharArray[i_pos])));
                }
                return tmp;
        }
    }

    /// <summary>
    /// Список кодов операций
    /// </summary>
    public enum OpcodeEnum
    {
        /// <summary>
        /// Codes are grouped by tens, one decade per subject: locks 10s, containers 20s, plants
        /// 30s, boards 40s, and so on up to 90s.
        /// </summary>
        OP_Q_STATUS = 0,

        OP_Q_LOCK_LIST = 10,
        OP_Q_LOCK_CREATE = 11,
        OP_Q_LOCK_REMOVE = 12,

        OP_Q_CONTAINER_LIST = 20,
        OP_Q_CONTAINER_READ = 21,
        OP_Q_CONTAINER_CREATE = 22,
        OP_Q_CONTAINER_REMOVE = 23,
        OP_Q_CONTAINER_MODIFY = 24,
        OP_Q_CONTAINER_CLONE = 25,

        OP_Q_PLANT_LIST = 30,
        OP_Q_PLANT_READ = 31,
        OP_Q_PLANT_CREATE = 32,
        OP_Q_PLANT_REMOVE = 33,
        OP_Q_PLANT_MODIFY = 34,
        OP_Q_PLANT_CLONE = 35,

        OP_Q_BOARD_LIST = 40,
        OP_Q_BOARD_READ = 41,
        OP_Q_BOARD_CREATE = 42,
        OP_Q_BOARD_REMOVE = 43,
        OP_Q_BOARD_MODIFY = 44,
        OP_Q_BOARD_CLONE = 45,

        OP_Q_PARAM_LIST = 50,
        OP_Q_PARAM_MODIFY = 51,

        OP_Q_MACHINE_LIST = 60,
        OP_Q_MACHINE_MODIFY = 61,

        OP_Q_SESSIONS_LIST = 70,
        OP_Q_SESSIONS_CREATE = 71,
        OP_Q_SESSIONS_ADDCAUSE = 72,
        OP_Q_SESSIONS_REMOVE = 73,
        OP_Q_SESSIONS_MODIFY = 74,

        OP_Q_EVENTS_LIST = 80,
        OP_Q_TRENDS_LIST = 81,
        OP_Q_EVENTS_CREATE = 82,
        OP_Q_TRENDS_CREATE = 83,
        OP_Q_EVENTS_TRENDS_CLOSE = 84,

        OP_Q_PC_LIST = 90,
        OP_Q_PC_REMOVE = 91,

        /// <summary>
        /// Answer codes start at 100 with the generic replies 100–103. Each list or read question
        /// has an answer exactly 100 higher; for example OP_Q_CONTAINER_READ 21 is answered by
        /// OP_A_CONTAINER_READ 121.
        /// </summary>
        OP_A_TRUE = 100,
        OP_A_FALSE = 101,
        OP_A_LOCKED = 102,
        OP_A_NOTLOCKED = 103,

        OP_A_LOCK_LIST = 110,

        OP_A_CONTAINER_LIST = 120,
        OP_A_CONTAINER_READ = 121,

        OP_A_PLANT_LIST = 130,
        OP_A_PLANT_READ = 131,

        OP_A_BOARD_LIST = 140,
        OP_A_BOARD_READ = 141,

        OP_A_PARAM_LIST = 150,

        OP_A_MACHINE_LIST = 160,

        OP_A_SESSIONS_LIST = 170,
        OP_A_SESSIONS_READ = 171,

        OP_A_EVENTS_LIST = 180,
        OP_A_TRENDS_LIST = 181,

        /// <summary>
        /// ConvertStringToObject has no enum branch and returns "" for this type, so an opcode sent
        /// as text has to be parsed as an integer type and then cast.
        /// </summary>
        OP_A_PC_LIST = 190
    }
}
