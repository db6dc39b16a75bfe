/*
 * Parses one AIS sentence into its fragment fields and payload, expands the payload into a string
 * of '0'/'1' characters, and reads fields from it through one shared bit cursor; it also packs
 * fields back into payload text. parse reads the comma fields, builds the bit string and reads the
 * 38-bit header: type 6 bits, repeat 2, MMSI 30. getAisMessage then hands this object to a
 * type-specific class whose constructor keeps calling the extract methods. Each extract method
 * reads at the cursor and advances it, so fields must be read in wire order. For output, the
 * encode methods produce bit strings that createPayload turns into payload characters, and merge
 * joins queued fragment payloads into one sentence.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace OBLEVIO.NMEA0183.AIS
{
    public abstract class AbstractAISData : AbstractNMEAData, IAisUniversal
    {
        #region Private class members
        protected string aisChannel = "";
        protected string dataPayload = "";
        /// <summary>
        /// Bit cursor into bitStream, shared by every extract call and getBoolValue; each
        /// successful read advances it by the bits read, so the order of reads fixes which bits
        /// each field gets.
        /// </summary>
        private int index;
        private string bitStream = "";
        /// <summary>
        /// Payload alphabet: a character's position here is its 6-bit value, used both to unpack
        /// received payloads and by createPayload to pack bits.
        /// </summary>
        private string chars = "0123456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVW`abcdefghijklmnopqrstuvw";
        /// <summary>
        /// Text table for 6-bit character fields: the position equals the 6-bit code, and index 0
        /// ('@') is the padding character in encodeString.
        /// </summary>
        private string sixbitAscii = "@ABCDEFGHIJKLMNOPQRSTUVWXYZ[\\]^_ !\"#$%&'()*+,-./0123456789:;<=>?";


        #endregion

        #region Public members

        protected int countOfFragments;                // Total number of fragments (1-5) the complete message will occupy sent as sentences of ≤82 chars 
        protected int fragmentNumber;                  // # of this fragment (1-5) 
        protected int sequentialMessageId = -1;        // Sequential message ID for multi-sentence messages (0-9); else -1 
        protected int requiredFillBits;                // Number of pad bits at end of payload 0-5 (2-5 if 0 length payload) 
        private int messageType;
        protected uint repeat;
        protected uint mmsi;
        #endregion


        #region Constructors
        /// <summary>
        /// Builds an outgoing message with one fragment, numbered 1, on channel A, with repeat 3
        /// and an empty payload; no sentence is parsed on this path.
        /// </summary>
        public AbstractAISData(int messageType)
        {
            this.messageType = messageType;
            this.countOfFragments = 1;
            this.fragmentNumber = 1;
            this.aisChannel = "A";
            this.dataPayload = "";
            this.repeat = 3;
        }
        /// <summary>
        /// Field initializers run before the base constructor, so sequentialMessageId is already -1
        /// here, while countOfFragments stays 0 unless the sentence supplies it.
        /// </summary>
        public AbstractAISData(string data)
            : base(data)
        {

        }

        #endregion

        #region Public properties
        public uint MMSI { get { return mmsi; } }
        public uint Repeat { get { return repeat; } }
        public int MessageType { get { return messageType; } }

        public int CountOfFragments { get { return countOfFragments; } }
        public int FragmentNumber { get { return fragmentNumber; } }
        public int SequentialMessageId { get { return sequentialMessageId; } }
        public int RequiredFillBits { get { return requiredFillBits; } }
        public string DataPayload { get { return dataPayload; } }
        public string BitStream { get { return bitStream; } }
        public string AisChannel { get { return aisChannel; } }

        #endregion

        #region Constructor. will be called by constructor of AbstractNMEAData

        protected override void parse()
        {
            // After splitting, field 1 is the count, 2 the fragment number, 3 the sequence id, 4
            // the channel, 5 the payload and 6 the fill bits; a null from getParamAsInt leaves the
            // matching field unchanged through the setters.
            string[] d = cutCRC().Split(',');

            setCountOfFragments(getParamAsInt(d, 1));
            setFragmentNumber(getParamAsInt(d, 2));
            setSequentialMessageID(getParamAsInt(d, 3));
            aisChannel = getParam(d, 4);
            dataPayload = getParam(d, 5);
            SetRequiredFillBits(getParamAsInt(d, 6));

            // The bit string must exist before the header reads below, which consume bits 0-5, 6-7
            // and 8-37 and leave the cursor at 38.
            bitStream = getBitStream(requiredFillBits);
            messageType = extractIntValue(6);
            repeat = extractUintValue(2);
            mmsi = extractUintValue(30);
        }

        public AbstractAISData getAisMessage()
        {
            // Rewinds the cursor to bit 38, just past the header, so the chosen constructor reads
            // its first body field from the right place even if the cursor was moved earlier.
            index = 38;
           
            switch (messageType)
            {
                
                case 1://  Class A position report
                    return new AisMessageType1(this);
                case 2://  Class A position report (assigned schedule) 
                    return new AisMessageType2(this); 
                case 3://  Class A position report (interrogated response) 
                    return new AisMessageType3(this); 
                
                case 4://  Base station report 
                    return new AisMessageType4(this); 
                case 5://  Voyage data 
                    return new AisMessageType5(this); 
                case 9://  Standard SAR aircraft position report 
                    return new AisMessageType9(this); 
                case 18://  Class B CS 
                    return new AisMessageType18(this); 
                case 19://  Class B 
                    return new AisMessageType19(this); 
                case 21://  Aids to navigation 
                    return new AisMessageType21(this);
                case 24://  mmsi&name 
                    return new AisMessageType24(this);
                // Types with no case here, such as 6 or 8, come back as this base object with only
                // the header decoded.
                default:
                    return this; 
            }
        }

        private void setCountOfFragments(int? pValue)
        {
            if (pValue.HasValue)
                countOfFragments = pValue.Value;
        }

        private void setFragmentNumber(int? pValue)
        {
            if (pValue.HasValue)
                fragmentNumber = pValue.Value;
        }

        private void setSequentialMessageID(int? pValue)
        {
            if (pValue.HasValue)
                sequentialMessageId = pValue.Value;
        }

        private void SetRequiredFillBits(int? pValue)
        {
            if (pValue.HasValue)
                requiredFillBits = pValue.Value;
        }

        /// <summary>
        /// A payload split across several fragments needs a sequence id (0-9) to be tied
        /// together. A single fragment needs none.
        /// </summary>
        public bool isValid
        {
            get
            {
                // Example: count 2, fragment 1, sequence -1 fails; count 1 with sequence -1 passes
                // when the payload is non-empty.
                return
                    ((CountOfFragments > 0) &&
                        (FragmentNumber > 0) &&
                            (((CountOfFragments > 1) && (SequentialMessageId >= 0)) || (CountOfFragments == 1)) &&
                         !string.IsNullOrEmpty(dataPayload));
            }
        }
        #endregion

        #region Create data payload
        /// <summary>
        /// Pads the bits with zeros to a multiple of 6, then maps each 6-bit group through chars.
        /// Example: 10 bits give testlen (6-4)%6 = 2, so 12 bits become 2 characters; 168 bits need
        /// no padding and give 28. The local dataPayload hides the field, which stays unchanged.
        /// </summary>
        protected string createPayload(string bitstream)
        {
            string dataPayload = string.Empty;

            int testlen = (6 - (bitstream.Length % 6)) % 6;

            if (testlen > 0)
                bitstream += new string('0', testlen);

            while (!String.IsNullOrEmpty(bitstream))
            {
                string s = bitstream.Substring(0, 6);
                dataPayload += chars[Convert.ToInt32(s, 2)];
                bitstream = bitstream.Substring(6);
            }
            return dataPayload;
        }


        #endregion

        #region Encode / Decode
        /// <summary>
        /// Each payload character becomes its 6-bit value by its position in chars, so n characters
        /// give 6n bits; any exception yields an empty string, after which every extract call
        /// returns its fallback value.
        /// </summary>
        private string getBitStream(int ignoreBits)
        {
            try
            {
                string result = "";

                if (!String.IsNullOrEmpty(dataPayload))
                {
                    foreach (char c in dataPayload)
                    {
                        result += getBinaryValueForAIS((uint)chars.IndexOf(c));
                    }
                }

                return result;
            }
            catch
            {
                return "";
            }
        }

        private static string getBinaryValueForAIS(uint value)
        {
            return getBinaryValue(value, 6);
        }

        /// <summary>
        /// Binary text of value, left-padded with zeros to length and cut to its lowest length bits
        /// when longer. Example: 5 with length 6 gives 000101; 70 gives 1000110, which is cut to
        /// 000110.
        /// </summary>
        private static string getBinaryValue(uint value, int length)
        {
            string result = Convert.ToString(value, 2);

            result = result.PadLeft(length, '0');
            if (result.Length > length)
                result = result.Substring(result.Length - length);

            return result;
        }

        /// <summary>
        /// Reads length bits as two's complement: a leading 1 is padded with ones to 32 bits before
        /// conversion, so the 8 bits 11111110 become -2. When too few bits remain it returns
        /// Int32.MinValue and leaves the cursor where it was.
        /// </summary>
        public int extractIntValue(int length)
        {
            string str = this.BitStream.Substring(index);

            if (length > str.Length)
            {
                return Int32.MinValue; // invalid value of length 
            }

            string result = str.Substring(0, length);
            this.index += length;

            if (result.StartsWith("1"))
                return Convert.ToInt32(result.PadLeft(32, '1'), 2);
            else
                return Convert.ToInt32(result, 2);
        }

        #region My own encoder for Integer values into a Sentence
        public string encodeBool(bool value)
        {
            if (value == false)
                return "0";
            else
                return "1";
        }

        public string encodeUInt(uint value, int length)
        {
            return getBinaryValue(value, length);
        }

        /// <summary>
        /// For length bits the range is -2^(length-1) to 2^(length-1)-1, so 8 bits accept -128 to
        /// 127. A negative value keeps the low length bits of its 32-bit two's complement text, so
        /// -3 gives 11111101. An out-of-range value becomes 1 followed by zeros, the most negative
        /// code.
        /// </summary>
        public string encodeInt(int value, int length)
        {
            int lower = -(int)Math.Pow(2, length - 1);
            int upper = +(int)Math.Pow(2, length - 1) - 1;
            if (value >= lower && value <= upper)
            {
                if (value >= 0)
                    return getBinaryValue((uint)value, length);
                else
                {
                    string result = Convert.ToString(value, 2);
                    result = result.PadLeft(length, '1');
                    return result.Substring(result.Length - length); ;
                }
            }
            else
                return "1".PadRight(length, '0');
        }

        /// <summary>
        /// Pads empty or short text with '@' up to length characters, upper-cases it and maps each
        /// character to its 6-bit code, with unknown characters mapped to 0. Only length*6 bits are
        /// kept, which also cuts longer text. Example: "ab" with length 3 becomes AB@, with codes
        /// 1, 2 and 0.
        /// </summary>
        public string encodeString(string value, int length)
        {
            string result = string.Empty;
            if (string.IsNullOrEmpty(value))
                value = new string(sixbitAscii[0], length);
            else if (value.Length < length)
                value = value.PadRight(length, sixbitAscii[0]);

            string s = value.ToUpper();

            for (int i = 0; i < s.Length; i++)
            {
                if (sixbitAscii.Contains(s[i]))
                    result += getBinaryValueForAIS((uint)sixbitAscii.IndexOf(s[i]));
                else
                    result += getBinaryValueForAIS(0);
            }
            return result.Substring(0, (length * 6));
        }

        #endregion

        /// <summary>
        /// Unsigned counterpart of extractIntValue: when too few bits remain it returns 0 and does
        /// not move the cursor, so a missing field cannot be told apart from a real 0.
        /// </summary>
        public uint extractUintValue(int length)
        {
            string str = this.BitStream.Substring(index);

            if (length > str.Length)
            {
                return 0; // invalid value of length 
            }

            string result = str.Substring(0, length);
            this.index += length;

            return Convert.ToUInt32(result, 2);
        }

        public bool getBoolValue()
        {
            string str = this.BitStream.Substring(index);

            if (1 > str.Length)
            {
                return false; // invalid value of 1
            }

            string result = str.Substring(0, 1);
            this.index++;

            return result.Equals("1");
        }

        /// <summary>
        /// The too-short check runs before the multiple-of-6 check, so a bad length throws only
        /// when enough bits remain. Each 6 bits become one sixbitAscii character, so 120 bits give
        /// 20 characters; '@' padding is left for callers to trim.
        /// </summary>
        public string extractStringValue(int length)
        {
            string str = this.BitStream.Substring(index);

            if (length > str.Length)
            {
                return ""; // invalid values of too much 
            }
            if (length % 6 > 0)
                throw new ArgumentException();

            int i = 0;

            string result = "";

            while (i < length)
            {
                int value = (int)extractUintValue(6);
                if (value >= 0 && value <= sixbitAscii.Length - 1)
                    result += sixbitAscii[value];
                else
                    result += " ";
                i += 6;
            }

            return result;
        }
        #endregion



        /// <summary>
        /// Empties the queue, joining payloads in dequeue order and keeping the fill bits of the
        /// last fragment; an empty queue gives an empty payload and 0. The result follows parse's
        /// field layout with count 1, fragment 1, no sequence id and the literal MPL in the channel
        /// field, and no checksum is appended.
        /// </summary>
        public static string merge(string heading, Queue<AbstractAISData> universal)
        {
            int fillBits = 0;
            string payload = "";

            while (universal.Count > 0)
            {
                AbstractAISData uni = universal.Dequeue();
                payload += uni.DataPayload;
                fillBits = uni.RequiredFillBits;
            }
            return string.Format("{0},1,1,,MPL,{1},{2}", heading, payload, fillBits);
        }
    }
}
