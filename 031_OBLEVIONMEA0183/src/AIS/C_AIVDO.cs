/*
 * Collects AIVDO sentences, joins multi-sentence messages and publishes each complete, valid one.
 * It takes no lock and starts no worker. add files the message in msg, updates the shared basics
 * table and raises DataReceived on the calling thread, so handlers finish before add returns.
 * Fragments are matched on message type, MMSI and sequential id together, and a repeated fragment
 * number replaces the buffered one.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace OBLEVIO.NMEA0183.AIS
{
    public class C_AIVDO : TrackInfoBase
    {
        public Dictionary<uint, AisBasicEntry> getBasicData()
        {
            return basics.dict;
        }

        public event AisListenerBasicHandler EntryUpdated;
        AisBasicInformations basics = new AisBasicInformations();

        /// <summary>
        /// For storing the fragments.. this implementation will NOT work with multiple fragments deliverd in arbitrary succession
        /// a more general approach would be needed for such cases
        /// </summary>
        private List<AbstractAISData> temp = new List<AbstractAISData>();

        /// <summary>
        /// Holds one list per message type. add only appends to these lists.
        /// </summary>
        private Dictionary<int, List<TTimeValue<AbstractAISData>>> msg = new Dictionary<int, List<TTimeValue<AbstractAISData>>>();

        public C_AIVDO()
        {
            this.basics.EntryUpdated += new AisListenerBasicHandler(basics_EntryUpdated);
        }

        private void basics_EntryUpdated(object o, AisListenerBasicEventArgs e)
        {
            // Re-raises updates from basics with this object as sender. When there is no
            // subscriber, nothing happens.
            if (this.EntryUpdated != null)
                this.EntryUpdated.Invoke(this, e);
        }

        public event AisListenerHandler DataReceived;

        /// <summary>
        /// Only message types 1 to 3, 5, 9, 18, 19 and 24 are stored and forwarded. Any other merged
        /// message is dropped silently.
        /// </summary>
        public void add(AIVDO VDO)
        {
            // null means a fragment is still pending or the result is invalid, and nothing is
            // stored in that case.
            AbstractAISData data = this.getMergedData(VDO);

            if (data != null)
            {
                switch (data.MessageType)
                {
                    case 1:
                    case 2:
                    case 3:
                    case 5:
                    case 9:
                    case 18:
                    case 19:
                    case 24:
                        {
                            if (!this.msg.ContainsKey(data.MessageType))
                                this.msg.Add(data.MessageType, new List<TTimeValue<AbstractAISData>>());

                            this.msg[data.MessageType].Add(new TTimeValue<AbstractAISData>(data));

                            // basics is updated before DataReceived, so handlers run after this
                            // message has reached it.
                            this.basics.update(data);

                            if (this.DataReceived != null)
                                DataReceived(this, new AisListenerEventArgs(data.MessageType, data));
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// For a two-part message, part 1 is buffered. When part 2 arrives with the same type, MMSI
        /// and id, the pair is sorted, removed from temp and merged.
        /// </summary>
        private AbstractAISData getMergedData(AIVDO vdo)
        {
            if (vdo == null)
                return null;

            if (vdo.CountOfFragments > 1)
            {
                List<AbstractAISData> fragments = new List<AbstractAISData>();
                fragments.Add(vdo);
                // An older buffered part with the same number is replaced by the current one.
                this.temp.RemoveAll(item => item.MessageType == vdo.MessageType && item.MMSI == vdo.MMSI && item.SequentialMessageId == vdo.SequentialMessageId && item.FragmentNumber == vdo.FragmentNumber);
                //collect all fragments from temp..
                foreach (AbstractAISData item in this.temp)
                {
                    if (item.MessageType == vdo.MessageType && item.MMSI == vdo.MMSI && item.SequentialMessageId == vdo.SequentialMessageId)
                    {
                        fragments.Add(item);
                    }
                }

                if (fragments.Count == vdo.CountOfFragments)
                {
                    //sort the fragments to be in correct sequence
                    Queue<AbstractAISData> sorted = new Queue<AbstractAISData>();
                    for (int fragNumb = 1; fragNumb <= fragments.Count; fragNumb++)
                    {
                        foreach (AbstractAISData fragment in fragments)
                        {
                            if (fragment.FragmentNumber == fragNumb)
                            {
                                // Each number matches at most one fragment, because the
                                // replacement above keeps buffered numbers unique.
                                sorted.Enqueue(fragment);
                            }
                        }
                    }

                    //all parts are present now proceed with the inintilization
                    foreach (AbstractAISData item in fragments)
                    {
                        // Parts leave temp before validity is checked, so an invalid merge is not
                        // retried.
                        if (this.temp.Contains(item))
                            this.temp.Remove(item);
                    }

                    // Only the count was checked above, so an out-of-range number shows up here.
                    // For two parts numbered 2 and 3, the queue holds one entry, and null is
                    // returned.
                    if (sorted.Count == fragments.Count)
                    {
                        AIVDO merged = new AIVDO(sorted);

                        if (merged.isValid)
                            return merged;
                    }

                    return null;
                }

                this.temp.Add(vdo);
                return null;
            }

            if (vdo.isValid)
                return vdo;

            return null;
        }

        public override void clearData()
        {
        }
    }
}
