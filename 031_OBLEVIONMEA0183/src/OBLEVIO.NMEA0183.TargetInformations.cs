/*
 * Keeps a table of targets keyed by target number and fills it from TLL and TTM sentences.
 * TargetInformations subscribes to the TLL and TTM collectors of its Connection, and each received
 * sentence is merged into the matching TTarget through updateInfo, which reports whether any field
 * changed. A target created by a sentence that changes nothing is removed again, so TargetAdded
 * fires only once there is data, and later changes raise TargetUpdated. TTarget also keeps the raw
 * sentences that changed it, which can be read back by count or by age.
 */
using System;
using System.Collections.Generic;
using System.Device.Location;
using System.Drawing;

namespace OBLEVIO.NMEA0183
{
	#region delegates
	public delegate void TargetEventHandler(Object o, TargetEventArgs e);

	#endregion

	#region class TargetEventArgs
	public class TargetEventArgs : EventArgs
	{
		public readonly TTarget target;
		public TargetEventArgs(TTarget target)
		{
			this.target = target;
		}
	}
	#endregion

	#region class TTarget
	/// <summary>
	/// Holds all the available information about a target as: Direction, Speed or Position
	/// </summary>
	public class TTarget
	{
		public readonly int Number;
		public eTargetState State;
		public PointF ? Position;
		public int ? Direction;
		public double ? Speed;

		public string Name = String.Empty;
		/// <summary>
		/// Grows by one entry for each updateInfo call that changed something, in arrival order.
		/// The raw-data readers below rely on that order.
		/// </summary>
		public readonly List<TTimeValue<String>> rawdata = new List<TTimeValue<string>>();

		#region constructor & destructor
		[System.Diagnostics.DebuggerStepThrough]
		public TTarget(int TargetNumber)
		{
			this.Number = TargetNumber;
		}
		#endregion

		#region getter
		public double ? getDistanceTo(PointF ? pos)
		{
			// Returns null when either of the two positions is missing.
			if (this.Position.HasValue && pos.HasValue)
			{
				return TPosition.getDistance(this.Position.Value, pos.Value);
			}
			else
			{
				return null;
			}
		}
		#endregion

		#region ToString
		/// <summary>
		/// returns the name and number as string
		/// </summary>
		/// <returns></returns>
		override public String ToString()
		{
			return String.Format("Target {0} - '{1}'", Number, Name);
		}
		#endregion

		public List<TTimeValue<String>> getRawdataByCount(Int32 count)
		{
			List<TTimeValue<String>> list = new List<TTimeValue<string>>();
			if (rawdata.Count > 0)
			{
				if (count > rawdata.Count)
				{
					count = rawdata.Count;
				}

				// Example: with 5 entries and a count of 3, startindex is 2 and entries 2, 3 and 4
				// are returned, oldest first. A count of 0 or less leaves the list empty.
				Int32 startindex = rawdata.Count - count;
				for (int x = rawdata.Count - 1, i = startindex; i <= x; i++)
				{
					TTimeValue<String> tval = rawdata[i];
					list.Add(tval);
				}
			}
			return list;
		}


		public List<TTimeValue<String>> getRawdataByAge(Int32 MaxAgeInSeconds)
		{
			List<TTimeValue<String>> list = new List<TTimeValue<string>>();
			if (rawdata.Count > 0)
			{
				for (Int32 i = 0, x = rawdata.Count - 1; i <= x; i++)
				{
					// Walks backward from the newest entry and inserts each one at the front, so
					// the result is still oldest first.
					TTimeValue<String> tval = rawdata[x - i];
					// Received is compared with DateTime.UtcNow, so it has to be a UTC time.
					if (DateTime.UtcNow.Subtract(tval.Received).TotalSeconds <= MaxAgeInSeconds)
					{
						list.Insert(0, tval);
					}
					else
					{
						// Stops at the first entry that is too old, since every entry before it is
						// older still. Example: with a limit of 10 s and entry ages of 30, 12, 5
						// and 2 s, the entries aged 5 and 2 are returned.
						break;
					}
				}
			}
			return list;
		}

		#region internal update information
		/// <summary>
		/// update the information
		/// </summary>
		/// <param name="value"></param>
		public Boolean updateInfo(TTargetLocation tll)
		{
			Boolean changes = false;
			// A field is overwritten only when the sentence carries a value that differs from the
			// stored one. A missing position or an empty name leaves the stored value in place.
			if(!this.Position.Equals(tll.Position) && tll.Position.HasValue)
			{
				changes = true;
				this.Position = tll.Position;
			}
			if(!this.Name.Equals(tll.TargetName) && !String.IsNullOrEmpty(tll.TargetName))
			{
				changes = true;
				this.Name = tll.TargetName;
			}
			// invalid means not reported, so the stored state stays.
			if(!this.State.Equals(tll.TargetState) && tll.TargetState != eTargetState.invalid)
			{
				changes = true;
				this.State = tll.TargetState;
			}

			if (changes)
			{
				// History is recorded only for sentences that changed the target, so repeated
				// identical sentences leave no trace.
				rawdata.Add(tll.rawdata);
			}

			return changes;
		}

		/// <summary>
		/// update the information
		/// </summary>
		/// <param name="value"></param>
		public Boolean updateInfo(TTargetMovement ttm)
		{
			Boolean changes = false;
			// Same rule as the TLL overload: only a present, differing direction or speed replaces
			// the stored one.
			if (!this.Direction.Equals(ttm.Direction)&& ttm.Direction.HasValue)
			{
				changes = true;
				this.Direction = ttm.Direction;
			}
			if (!this.Speed.Equals(ttm.Speed) && ttm.Speed.HasValue)
			{
				changes = true;
				this.Speed = ttm.Speed;
			}

			if (changes)
			{
				rawdata.Add(ttm.rawdata);
			}

			return changes;
		}
		#endregion
	} // end of class TTarget
	#endregion

	#region class TargetInformations
	/// <summary>
	/// Holds all actual available information about tergets
	/// </summary>
	public class TargetInformations
	{
		#region Variables
		private Connection _connection;
		#endregion

		#region events
		public event TargetEventHandler TargetUpdated;
		public void OnTargetUpdated(TargetEventArgs e)
		{
			if (TargetUpdated != null)
			{
				TargetUpdated(this, e);
			}
		}
		public event TargetEventHandler TargetAdded;
		public void OnTargetAdded(TargetEventArgs e)
		{
			if (TargetAdded != null)
			{
				TargetAdded(this, e);
			}
		}
		#endregion

		#region data
		/// <summary>
		/// TLL and TTM sentences with the same number update the same TTarget.
		/// </summary>
		private Dictionary<int, TTarget> _targets = new Dictionary<int, TTarget>();
		#endregion

		#region constuctors
		public TargetInformations(Connection conn)
		{
			this._connection = conn;
			this._connection.TLL.DataReceived += Handle_TLLReceived;
			this._connection.TTM.DataReceived += Handle_TTMReceived;
		}

		/// <summary>
		/// target location update
		/// </summary>
		/// <param name="o"></param>
		/// <param name="e"></param>
		private void Handle_TLLReceived(Object o, TLLReceivedEventArgs e)
		{
			// Sentences without a target number are ignored.
			TTargetLocation data = e.data.Value;
			Boolean addedTarget = false;
			if (data.TargetNumber.HasValue)
			{
				int id = data.TargetNumber.Value;
				if (!this._targets.ContainsKey(id))
				{
					// The target is added before the update so that updateInfo can work on it. It
					// is taken out again below if the first sentence changed nothing.
					this._targets.Add(id, new TTarget(id));
					addedTarget = true;
				}

				TTarget target = this._targets[id];
				Boolean changes = target.updateInfo(data);

				if (changes)
				{
					if (addedTarget)
					{
						OnTargetAdded(new TargetEventArgs(target));
					}
					else
					{
						OnTargetUpdated(new TargetEventArgs(target));
					}
				}
				else
				{
					if (addedTarget)
					{
						// Removing the empty new target means that a later sentence with data is
						// treated as an add and raises TargetAdded.
						this._targets.Remove(id);
					}
				}
			}
		}

		private void Handle_TTMReceived(Object o, TTMReceivedEventArgs e)
		{
			// Mirrors Handle_TLLReceived, using the movement overload of updateInfo.
			TTargetMovement data = e.data.Value;
			Boolean addedTarget = false;
			if (data.TargetNumber.HasValue)
			{
				int id = data.TargetNumber.Value;
				if (!this._targets.ContainsKey(id))
				{
					this._targets.Add(id, new TTarget(id));
					addedTarget = true;
				}

				TTarget target = this._targets[id];
				Boolean changes = target.updateInfo(data);

				if (changes)
				{
					if (addedTarget)
					{
						OnTargetAdded(new TargetEventArgs(target));
					}
					else
					{
						OnTargetUpdated(new TargetEventArgs(target));
					}
				}
				else
				{
					if (addedTarget)
					{
						this._targets.Remove(id);
					}
				}
			}
		}
		#endregion
	} // end of class TargetInformations
	#endregion

} // end of root namespace OBLEVIO.NMEA0183
