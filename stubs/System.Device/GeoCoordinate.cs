// Stand-in for System.Device.Location of the .NET Framework (not in Mono): the members
// 031's Geolocation calls. This machine has no location sensor, so the watcher reports NoData.
using System;

namespace System.Device.Location
{
	public enum GeoPositionAccuracy
	{
		Default = 0,
		High = 1
	}

	public enum GeoPositionStatus
	{
		Ready = 0,
		Initializing = 1,
		NoData = 2,
		Disabled = 3
	}

	/// <summary>
	/// A position in degrees, speed in metres per second, course in degrees, accuracy in metres.
	/// </summary>
	public class GeoCoordinate
	{
		public GeoCoordinate(double latitude, double longitude, double horizontalAccuracy, double speed, double course)
		{
			Latitude = latitude;
			Longitude = longitude;
			HorizontalAccuracy = horizontalAccuracy;
			Speed = speed;
			Course = course;
		}

		public double Latitude { get; set; }
		public double Longitude { get; set; }
		public double Speed { get; set; }
		public double Course { get; set; }
		public double HorizontalAccuracy { get; set; }

		public bool IsUnknown
		{
			get { return double.IsNaN(Latitude) || double.IsNaN(Longitude); }
		}
	}

	public class GeoPosition<T>
	{
		public GeoPosition(T location)
		{
			Location = location;
		}

		public T Location { get; private set; }
	}

	public class GeoPositionChangedEventArgs<T> : EventArgs
	{
		public GeoPositionChangedEventArgs(GeoPosition<T> position)
		{
			Position = position;
		}

		public GeoPosition<T> Position { get; private set; }
	}

	public class GeoPositionStatusChangedEventArgs : EventArgs
	{
		public GeoPositionStatusChangedEventArgs(GeoPositionStatus status)
		{
			Status = status;
		}

		public GeoPositionStatus Status { get; private set; }
	}

	/// <summary>
	/// Without a location sensor, Start reports NoData and the position stays unknown.
	/// </summary>
	public class GeoCoordinateWatcher
	{
		public GeoCoordinateWatcher(GeoPositionAccuracy desiredAccuracy)
		{
			Status = GeoPositionStatus.Disabled;
			Position = new GeoPosition<GeoCoordinate>(new GeoCoordinate(double.NaN, double.NaN, double.NaN, double.NaN, double.NaN));
		}

		public event EventHandler<GeoPositionChangedEventArgs<GeoCoordinate>> PositionChanged;
		public event EventHandler<GeoPositionStatusChangedEventArgs> StatusChanged;

		public double MovementThreshold { get; set; }
		public GeoPositionStatus Status { get; private set; }
		public GeoPosition<GeoCoordinate> Position { get; private set; }

		public void Start()
		{
			Status = GeoPositionStatus.NoData;
			if (StatusChanged != null)
			{
				StatusChanged(this, new GeoPositionStatusChangedEventArgs(Status));
			}
		}
	}
}
