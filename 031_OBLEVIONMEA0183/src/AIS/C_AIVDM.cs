/*
 * Collects AIVDM sentences, joins multi-sentence messages and publishes each complete, valid
 * message. add runs the merge under lockMerge, files accepted types in msg, and starts one
 * BackgroundWorker per message. That worker updates the shared basics table, raises DataReceived
 * and hands the message to SolrotorMissionManager. Updates from basics come back through
 * EntryUpdated with this object as sender. The worker runs on a thread-pool thread outside the
 * lock, so listeners may run concurrently and in a different order than the sentences arrived.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel;

using OBLEVIO.NMEA0183.SOLROTOR;

namespace OBLEVIO.NMEA0183.AIS
{
    public class C_AIVDM : TrackInfoBase
    {
        public Dictionary<uint, AisBasicEntry> getBasicData()
        {
            return basics.dict;
        }

        public AisBasicEntry getBasicDataForMMSI(uint MMSI)
        { 
            return basics.getInfoFor(MMSI);
        }

        public event AisListenerBasicHandler EntryUpdated;
        AisBasicInformations basics = new AisBasicInformations();

        /// <summary>
        /// For storing the fragments.. this implementation will NOT work with multiple fragments deliverd in arbitrary succession
        /// a more general approach would be needed for such cases
        /// </summary>
        private List<AbstractAISData> temp = new List<AbstractAISData>();

        /// <summary>
        /// Holds one list per message type, in the order messages passed the lock. Entries are only
        /// ever appended here.
        /// </summary>
        private Dictionary<int, List<TTimeValue<AbstractAISData>>> msg = new Dictionary<int, List<TTimeValue<AbstractAISData>>>();

        /// <summary>
        /// Serialises getMergedData and the msg update, so concurrent add calls do not interleave
        /// on temp or msg.
        /// </summary>
        private object lockMerge = new object();

        public C_AIVDM()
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
        /// Returns the complete message even when its type is not listed below; such messages reach
        /// the caller but are neither stored nor forwarded. Returns null while fragments are
        /// missing or when the message is invalid.
        /// </summary>
        public AbstractNMEAData add(AIVDM VDM)
        {
            AbstractAISData data = null;
            lock (this.lockMerge)
            {
                data = this.getMergedData(VDM);

                if (data != null)
                {
                    switch (data.MessageType)
                    {
                        case 1:
                        case 2:
                        case 3:
                        case 4:
                        case 5:
                        case 9:
                        case 18:
                        case 19:
                        case 21:
                        case 24:
                            {
                                if (!this.msg.ContainsKey(data.MessageType))
                                    this.msg.Add(data.MessageType, new List<TTimeValue<AbstractAISData>>());

                                this.msg[data.MessageType].Add(new TTimeValue<AbstractAISData>(data));

                                BackgroundWorker bgw = new BackgroundWorker();
                                bgw.DoWork += new DoWorkEventHandler(bgw_DoWork);
                                // add returns without waiting for the worker.
                                bgw.RunWorkerAsync(data);
                                break;
                            }
                    }
                }

                return data;
            }
        }

        /// <summary>
        /// basics is updated before DataReceived fires, so handlers run after this message has gone
        /// into basics.
        /// </summary>
        void bgw_DoWork(object sender, DoWorkEventArgs e)
        {

            AbstractAISData data = (AbstractAISData)e.Argument;

            this.basics.update(data);

            if (this.DataReceived != null)
                DataReceived(this, new AisListenerEventArgs(data.MessageType, data));

            SolrotorMissionManager.getInstance().addAisData(data);
        }

        /// <summary>
        /// Fragments are matched by SequentialMessageId alone. Take a two-part message with id 3:
        /// part 1 clears any old id-3 parts and is buffered. Part 2 then finds it, and the pair is
        /// sorted into 1, 2 and merged.
        /// </summary>
        private AbstractAISData getMergedData(AIVDM vdm)
        {
            if (vdm == null)
                return null;

            if (vdm.CountOfFragments > 1)
            {
                // A first fragment starts a new message, so older buffered parts with its id are stale.
                if (vdm.FragmentNumber == 1)
                    this.temp.RemoveAll(item => item.SequentialMessageId == vdm.SequentialMessageId);

                List<AbstractAISData> fragments = new List<AbstractAISData>();
                fragments.Add(vdm);
                //collect all fragments from temp..
                foreach (AbstractAISData item in this.temp)
                {
                    if (item.SequentialMessageId == vdm.SequentialMessageId)
                    {
                        fragments.Add(item);
                    }
                }

                if (fragments.Count == vdm.CountOfFragments)
                {
                    //multisentence may require to be sorted since they are sended in ascending consecutive order
                    Queue<AbstractAISData> sorted = new Queue<AbstractAISData>();
                    for (int fragNumb = 1; fragNumb <= fragments.Count; fragNumb++)
                    {
                        foreach (AbstractAISData fragment in fragments)
                        {
                            if (fragment.FragmentNumber == fragNumb)
                            {
                                sorted.Enqueue(fragment);
                                // Only the first fragment with each number is taken, so a
                                // duplicate shrinks the queue.
                                break;
                            }
                        }
                    }
                    
                    //all parts are present now proceed with the inintilization
                    AIVDM merged = null;

                    // For example, if three parts are expected and the set holds numbers 1, 2 and
                    // 2, the queue gets only 1 and 2. No merge happens, and null is returned once
                    // those parts are dropped.
                    if (sorted.Count == fragments.Count)
                    {
                        merged = new AIVDM(sorted);
                    }

                    // Fragments leave temp once the full set is present, whether or not the
                    // merge is valid.
                    //delete the used part..
                    foreach (AbstractAISData item in fragments)
                    {
                        if (this.temp.Contains(item))
                            this.temp.Remove(item);
                    }

                    if (merged != null && merged.isValid)
                    {
                        return merged;
                    }

                    return null;
                }

                // An incomplete set stays buffered with the new fragment until its last part
                // arrives.
                this.temp.Add(vdm);
                return null;
            }

            if (vdm.isValid)
                return vdm;

            return null;
        }

        public override void clearData()
        {
        }
    }
}
