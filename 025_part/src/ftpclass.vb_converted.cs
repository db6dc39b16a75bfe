/// <summary>
/// Static helpers that upload, download, list, rename, delete and create directories on an FTP
/// server through FtpWebRequest. Each operation has an overload that wraps a login and password in
/// a NetworkCredential and forwards to the credential overload, which sets KeepAlive off and SSL
/// on, and uses passive mode unless UseActive is true. UploadAsync starts the upload with
/// BeginGetRequestStream. EndGetStreamCallback then copies the file and calls BeginGetResponse, and
/// EndGetResponseCallback finishes the transfer, while the caller polls a shared FtpState until
/// OperationCompleted is set. Progress is reported per chunk through the static OnTxBytes event,
/// and failures are rethrown with the request URI in the message.
/// </summary>
public class FTP
{
	//----------------------------------------------------------------------
	public class FtpException : System.Exception
	{
		public FtpException(string message, System.Exception innerException) : base(message, innerException)
		{
		}
		/// <summary>
		/// Hides the inherited Message with a non-virtual property returning the same text, so it
		/// only takes effect when the object is typed as FtpException.
		/// </summary>
		public new string Message
		{
			get
			{
				return base.Message;
			}
		}
	}

	/// <summary>
	/// Carries one asynchronous upload between threads: UploadAsync fills Request and FileName, the
	/// callbacks on pool threads write the result fields, and the polling thread reads them.
	/// </summary>
	public class FtpState
	{
		private System.Net.FtpWebRequest request;
		private string fileName;
		private System.Exception operationException;
		private string status;
		private int _BytesCount;
		private bool _OperationCompleted;
		public FtpState()
		{
		}
		public System.Net.FtpWebRequest Request
		{
			get
			{
				return request;
			}
			set
			{
				request = value;
			}
		}
		public string FileName
		{
			get
			{
				return fileName;
			}
			set
			{
				fileName = value;
			}
		}
		public System.Exception OperationException
		{
			get
			{
				return operationException;
			}
			set
			{
				operationException = value;
			}
		}
		public string StatusDescription
		{
			get
			{
				return status;
			}
			set
			{
				status = value;
			}
		}

		/// <summary>
		/// Total bytes copied into the request stream, set by EndGetStreamCallback before the
		/// server response is requested.
		/// </summary>
		public int BytesCount
		{
			get
			{
				return _BytesCount;
			}
			set
			{
				_BytesCount = value;
			}
		}
		/// <summary>
		/// Ends the polling loop in UploadAsync; every callback path must set it to true, otherwise
		/// that loop never returns.
		/// </summary>
		public bool OperationCompleted
		{
			get
			{
				return _OperationCompleted;
			}
			set
			{
				_OperationCompleted = value;
			}
		}
	}

	/// <summary>
	/// Event payload holding the byte count of one transferred chunk, not a running total.
	/// </summary>
	public class TxEvent : System.EventArgs
	{
		private long _TxBytes;
		public long TxBytes
		{
			get
			{
				return _TxBytes;
			}
		}

		public TxEvent(long value)
		{
			_TxBytes = value;
		}
	}

	public delegate void TxBytesEventHandler(TxEvent myEvent);
	/// <summary>
	/// Static, so every subscriber receives progress from all uploads started through UploadAsync,
	/// with nothing to tell concurrent transfers apart.
	/// </summary>
	public static event TxBytesEventHandler OnTxBytes;

	/// <summary>
	/// Write-only: assigning a value raises OnTxBytes with it, and the null check skips the call
	/// when there are no subscribers.
	/// </summary>
	public static int TxBytes
	{
		set
		{
			var myEvent = new TxEvent(value);
			if (OnTxBytes != null)
			{
				OnTxBytes(myEvent);
			}
		}
	}

	//Überladungen
	public static int Upload(string Source, string Target, string Login, string Password, bool UseActive)
	{
		var LoginData = new System.Net.NetworkCredential(Login, Password);
		return Upload(Source, Target, LoginData, UseActive);
	}
	/// <summary>
	/// Synchronous upload that copies the local file into the request stream in 2048-byte chunks
	/// and returns the number of bytes written; a 5000-byte file goes out as 2048, 2048 and 904
	/// bytes and returns 5000.
	/// </summary>
	public static int Upload(string Source, string Target, System.Net.NetworkCredential LoginData, bool UseActive)
	{
		var FileInfo = new System.IO.FileInfo(Source);
		var FtpWebRequest = (System.Net.FtpWebRequest)System.Net.FtpWebRequest.Create(new System.Uri(Target));
		FtpWebRequest.AuthenticationLevel = System.Net.Security.AuthenticationLevel.None;
		// Keeps the request's default credentials when no credential or an empty user name is
		// given; the same rule is repeated in every overload except MakeDirectory.
		FtpWebRequest.Credentials = LoginData == null || string.IsNullOrEmpty(LoginData.UserName) ? FtpWebRequest.Credentials : LoginData;
		FtpWebRequest.KeepAlive = false;
		FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile;
		FtpWebRequest.UseBinary = true;
		// The server is told the file size up front, taken from the file as it is when the upload
		// starts.
		FtpWebRequest.ContentLength = FileInfo.Length;
		FtpWebRequest.UsePassive = !UseActive;
		FtpWebRequest.EnableSsl = true;
		const int BufferSize = 2048;
		var Buffer = new byte[BufferSize];
		int Length = 0;
		System.IO.FileStream Fileread = FileInfo.OpenRead();
		try
		{
			var Writer = FtpWebRequest.GetRequestStream();
			int Read = Fileread.Read(Buffer, 0, BufferSize);
			// Read returns 0 only at end of file, so the loop stops after the last partial chunk.
			while (Read != 0)
			{
				Writer.Write(Buffer, 0, Read);
				Length += Read;
				Read = Fileread.Read(Buffer, 0, BufferSize);
			}
			Writer.Close();
			Writer.Dispose();
			Fileread.Close();
			Fileread.Dispose();
		}
		catch (System.Exception ex)
		{
			// Any failure, including opening the request stream, is rethrown as FtpException
			// naming the target URI, with the cause kept as the inner exception.
			throw new FtpException("Fehler beim upload der Datei " + FtpWebRequest.RequestUri.OriginalString, ex);
		}
		finally
		{
			Fileread.Close();
		}
		return Length;
	}

	public static int UploadAsync(string Source, string Target, string Login, string Password, bool UseActive)
	{
		var LoginData = new System.Net.NetworkCredential(Login, Password);
		return UploadAsync(Source, Target, LoginData, UseActive);
	}
	/// <summary>
	/// Blocks the caller despite its name: it starts the asynchronous request, waits for the
	/// callbacks to finish, then returns BytesCount or throws.
	/// </summary>
	public static int UploadAsync(string Source, string Target, System.Net.NetworkCredential LoginData, bool UseActive)
	{
		System.Net.FtpWebRequest FtpWebRequest = null;

		try
		{
			//Dateinamen holen...
			var FileInfo = new System.IO.FileInfo(Source);

			//Request Objekt erzeugen
			FtpWebRequest = (System.Net.FtpWebRequest)System.Net.FtpWebRequest.Create(new System.Uri(Target));
			FtpWebRequest.AuthenticationLevel = System.Net.Security.AuthenticationLevel.None;
			FtpWebRequest.Credentials = LoginData == null || string.IsNullOrEmpty(LoginData.UserName) ? FtpWebRequest.Credentials : LoginData;
			FtpWebRequest.KeepAlive = false;
			FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile;
			FtpWebRequest.UseBinary = true;
			FtpWebRequest.ContentLength = FileInfo.Length;
			FtpWebRequest.UsePassive = !UseActive;
			FtpWebRequest.EnableSsl = true;

			FtpState RequestState = new FtpState();
			RequestState.Request = FtpWebRequest;
			RequestState.FileName = Source;
			// EndGetStreamCallback receives RequestState as AsyncState; this is the only link
			// between this thread and the callbacks.
			FtpWebRequest.BeginGetRequestStream(new System.AsyncCallback(EndGetStreamCallback), RequestState);

			// Polls every 100 ms with no timeout, so the wait lasts as long as the server takes to
			// answer.
			while (RequestState.OperationCompleted == false)
			{
				System.Threading.Thread.Sleep(100);
			}

			if (RequestState.OperationException != null)
			{
				// A failure recorded by either callback is rethrown here on the caller's thread
				// and then wrapped as "Upload Error" by the catch below.
				throw RequestState.OperationException;
			}
			return RequestState.BytesCount;
		}
		catch (System.Exception ex)
		{
			throw new System.Exception("Upload Error", ex);
		}
	}

	/// <summary>
	/// First callback: ends the stream request, copies the whole file, records the byte count and
	/// chains to EndGetResponseCallback; on failure it records the exception and ends the wait
	/// itself, because the second callback will never run.
	/// </summary>
	private static void EndGetStreamCallback(System.IAsyncResult ar)
	{
		FtpState RequestState = (FtpState)ar.AsyncState;
		System.IO.Stream RequestStream = null;
		//End the asynchronous call to get the request stream.
		try
		{
			RequestStream = RequestState.Request.EndGetRequestStream(ar);
			//Copy the file contents to the request stream.
			byte[] Buffer = new byte[2048];
			int Counter = 0;
            System.IO.FileStream Fileread = System.IO.File.OpenRead(RequestState.FileName);
            int BufferLength;
            // Do-while, so the final read of 0 bytes is still written (a no-op) and reported to
            // TxBytes before the loop ends.
            do
            {
                BufferLength = Fileread.Read(Buffer, 0, 2048);
                RequestStream.Write(Buffer, 0, BufferLength);
                Counter += BufferLength;
                // Raises OnTxBytes on this callback thread once per chunk, with the size of that
                // chunk.
                TxBytes = BufferLength;
            } while (BufferLength != 0);
            Fileread.Close();

            //set the bytecounter
            RequestState.BytesCount = Counter;
			//Close the Request Stream
			RequestStream.Close();
			// Completion is now left to EndGetResponseCallback, which sets OperationCompleted in
			// its finally block.
			RequestState.Request.BeginGetResponse(new System.AsyncCallback(EndGetResponseCallback), RequestState);
		}
		catch (System.Exception ex)
		{
			System.Console.WriteLine("Could not get the request stream.");
			RequestState.OperationException = ex;
			RequestState.OperationCompleted = true;
		}
	}

	/// <summary>
	/// Second callback: ends the response, stores the server's status text or the exception, and
	/// always marks the operation complete.
	/// </summary>
	private static void EndGetResponseCallback(System.IAsyncResult ar)
	{
		FtpState t = (FtpState)ar.AsyncState;
		System.Net.FtpWebResponse Response = null;
		//End the response and get the ftp response back.
		try
		{
			Response = (System.Net.FtpWebResponse)t.Request.EndGetResponse(ar);
			Response.Close();
			t.StatusDescription = Response.StatusDescription;
		}
		catch (System.Exception ex)
		{
			System.Console.WriteLine("Error getting response.");
			//Mensaje de error
			t.OperationException = ex;
		}
		finally
		{
			// Runs on both success and failure, releasing the polling loop in UploadAsync.
			t.OperationCompleted = true;
		}
	}

	public static int Download(string Source, string Target, string Login, string Password, bool UseActive)
	{
		var LoginData = new System.Net.NetworkCredential(Login, Password);
		return Download(Source, Target, LoginData, UseActive);
	}
	//Überladungen
	public static int Download(string Source, string Target, System.Net.NetworkCredential LoginData, bool UseActive)
	{
		var FtpWebRequest = (System.Net.FtpWebRequest)System.Net.FtpWebRequest.Create(new System.Uri(Source));
		int Length = 0;
		System.IO.FileStream Filewriter = null;
		System.Net.FtpWebResponse Response = null;
		System.IO.Stream Download = null;

		try
		{
			// FileMode.Create creates or truncates Target before the server is contacted, so a
			// failed download can still leave an empty or partial local file.
			Filewriter = new System.IO.FileStream(Target, System.IO.FileMode.Create);
			FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.DownloadFile;
			FtpWebRequest.UseBinary = true;
			FtpWebRequest.Credentials = LoginData == null || string.IsNullOrEmpty(LoginData.UserName) ? FtpWebRequest.Credentials : LoginData;
			FtpWebRequest.UsePassive = !UseActive;
			FtpWebRequest.KeepAlive = false;
			FtpWebRequest.EnableSsl = true;
			Response = (System.Net.FtpWebResponse)FtpWebRequest.GetResponse();
			Download = Response.GetResponseStream();

			const int BufferSize = 2048;
			var Buffer = new byte[BufferSize];

			int Read = Download.Read(Buffer, 0, BufferSize);

			// Stops when the response stream returns 0, at the end of the server's data.
			while (Read > 0)
			{
				Filewriter.Write(Buffer, 0, Read);
				Length += Read;
				Read = Download.Read(Buffer, 0, BufferSize);
			}
			Download.Close();
			Filewriter.Close();
			Response.Close();
		}
		catch (System.Exception ex)
		{
			throw new FtpException("Fehler beim download der Datei " + FtpWebRequest.RequestUri.OriginalString, ex);
		}
		finally
		{
			// The null checks cover failures before each object was assigned, e.g. when creating
			// the local file throws and no response exists yet.
			if (Download != null)
				Download.Close();
			if (Filewriter != null)
				Filewriter.Close();
			if (Response != null)
				Response.Close();
		}
		return Length;
	}

	public static System.Collections.Generic.List<string> GetFileList(string ServerPath, string Login, string Password, bool UseActive)
	{
		var LoginData = new System.Net.NetworkCredential(Login, Password);
		return GetFileList(ServerPath, LoginData, UseActive);
	}
	/// <summary>
	/// Sends a directory listing request and returns one entry per line of the server's reply; an
	/// empty listing gives an empty list.
	/// </summary>
	public static System.Collections.Generic.List<string> GetFileList(string ServerPath, System.Net.NetworkCredential LoginData, bool UseActive)
	{
		var Result = new System.Collections.Generic.List<string>();
		System.Net.FtpWebRequest FtpWebRequest = null;

		try
		{
			FtpWebRequest = (System.Net.FtpWebRequest)System.Net.FtpWebRequest.Create(new System.Uri(ServerPath));
			FtpWebRequest.UseBinary = true;
			FtpWebRequest.Credentials = LoginData == null || string.IsNullOrEmpty(LoginData.UserName) ? FtpWebRequest.Credentials : LoginData;
			FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.ListDirectory;
			FtpWebRequest.UsePassive = !UseActive;
			FtpWebRequest.KeepAlive = false;
			FtpWebRequest.EnableSsl = true;

			System.Net.WebResponse Response = FtpWebRequest.GetResponse();
			System.IO.StreamReader Reader = new System.IO.StreamReader(Response.GetResponseStream());

			string Line = Reader.ReadLine();
			while ((Line != null))
			{
				Result.Add(Line);
				Line = Reader.ReadLine();
			}
			Reader.Close();
			Response.Close();

			return Result;
		}
		catch (System.Exception ex)
		{
			// If the URI could not even be parsed, no request exists, so the raw ServerPath is
			// reported instead of the absolute URI.
			string mFileInfo = ServerPath;
			if (FtpWebRequest != null)
				mFileInfo = FtpWebRequest.RequestUri.AbsoluteUri;
			throw new System.Exception(string.Format("GetFileList Error\n{0}", mFileInfo), ex);
		}
	}

	public static void Rename(string ServerPath, string Login, string Password, string NewName, bool UseActive)
	{
		var LoginData = new System.Net.NetworkCredential(Login, Password);
		Rename(ServerPath, LoginData, NewName, UseActive);
	}
	/// <summary>
	/// Renames the file at ServerPath to NewName on the server; only the server's reply status
	/// matters, so the response is closed at once.
	/// </summary>
	public static void Rename(string ServerPath, System.Net.NetworkCredential LoginData, string NewName, bool UseActive)
	{
		var FtpWebRequest = (System.Net.FtpWebRequest)System.Net.FtpWebRequest.Create(new System.Uri(ServerPath));

		try
		{
			FtpWebRequest.Credentials = LoginData == null || string.IsNullOrEmpty(LoginData.UserName) ? FtpWebRequest.Credentials : LoginData;
			FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.Rename;
			FtpWebRequest.UsePassive = !UseActive;
			FtpWebRequest.KeepAlive = false;
			FtpWebRequest.EnableSsl = true;
			FtpWebRequest.RenameTo = NewName;
			FtpWebRequest.GetResponse().Close();
		}
		catch (System.Exception ex)
		{
			throw new FtpException("Fehler beim Umbenennen der Datei " + FtpWebRequest.RequestUri.OriginalString, ex);
		}
	}

	public static void Delete(string Filename, string Login, string Password, bool UseActive)
	{
		var LoginData = new System.Net.NetworkCredential(Login, Password);
		Delete(Filename, LoginData, UseActive);
	}
	/// <summary>
	/// Deletes a remote file, turning the server's "file unavailable" reply into
	/// FileNotFoundException so callers can tell a missing file from other errors.
	/// </summary>
	public static void Delete(string Filename, System.Net.NetworkCredential LoginData, bool UseActive)
	{
		var FtpWebRequest = (System.Net.FtpWebRequest)System.Net.FtpWebRequest.Create(new System.Uri(Filename));

		try
		{
			FtpWebRequest.Credentials = LoginData == null || string.IsNullOrEmpty(LoginData.UserName) ? FtpWebRequest.Credentials : LoginData;
			FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.DeleteFile;
			FtpWebRequest.UsePassive = !UseActive;
			FtpWebRequest.KeepAlive = false;
			FtpWebRequest.EnableSsl = true;
			FtpWebRequest.GetResponse().Close();
		}
		catch (System.Net.WebException exw)
		{
			if (exw.Status == System.Net.WebExceptionStatus.ProtocolError)
			{
				// ActionNotTakenFileUnavailable is FTP reply 550, which servers send when the file
				// does not exist.
				if (((System.Net.FtpWebResponse)exw.Response).StatusCode == System.Net.FtpStatusCode.ActionNotTakenFileUnavailable)
				{
					throw new System.IO.FileNotFoundException("<skipped> Datei auf Server nicht vorhanden: " + FtpWebRequest.RequestUri, exw);
				}
			}
			// Other WebExceptions are rethrown unchanged; they do not reach the generic catch
			// below, so only non-web errors become FtpException.
			throw;
		}
		catch (System.Exception ex)
		{
			throw new FtpException("Fehler beim Löschen der Datei " + FtpWebRequest.RequestUri.OriginalString, ex);
		}
	}

	public static void MakeDirectory(string ServerPath, string Login, string Password, bool UseActive)
	{
		var LoginData = new System.Net.NetworkCredential(Login, Password);
		MakeDirectory(ServerPath, LoginData, UseActive);
	}
	/// <summary>
	/// Creates one directory at ServerPath; the server's reply is not inspected beyond GetResponse
	/// succeeding.
	/// </summary>
	public static void MakeDirectory(string ServerPath, System.Net.NetworkCredential LoginData, bool UseActive)
	{
		var FtpWebRequest = (System.Net.FtpWebRequest)System.Net.FtpWebRequest.Create(new System.Uri(ServerPath));

		try
		{
			// Unlike the other operations, the credential is assigned as given, with no fallback
			// to default credentials when it is null or has an empty user name.
			FtpWebRequest.Credentials = LoginData;
			FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.MakeDirectory;
			FtpWebRequest.UsePassive = !UseActive;
			FtpWebRequest.KeepAlive = false;
			FtpWebRequest.EnableSsl = true;
			FtpWebRequest.GetResponse().Close();
		}
		catch (System.Exception ex)
		{
			throw new FtpException("Fehler beim Erstellen des Verzeichnisses " + FtpWebRequest.RequestUri.OriginalString, ex);
		}
	}
}
