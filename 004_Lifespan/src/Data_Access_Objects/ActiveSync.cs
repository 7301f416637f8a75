/*
 * Talks to a connected Windows CE device through the remote API in rapi.dll: it copies files in
 * both directions, creates directories, tests whether a path exists, and reads memory and storage
 * figures. Each public method opens a connection with RapiInitialise before doing its one
 * operation. On its normal path it then closes the connection with RapiUninitialise, in most of
 * them from a finally block. The fRapiOk field is the state they share: it lets a closing call
 * reach CeRapiUninit only after a successful open. The two copy helpers get device handles from
 * RapiOpenFile and move data in chunks of at most BUFFER_SIZE bytes, and failures reach callers as
 * plain Exception objects whose message names the path.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
namespace Lifespan.Data_Access_Objects
{
	class ActiveSync
	{
		#region Constants
		/// <summary>
		/// Win32 values passed to CeCreateFile: GENERIC_READ and GENERIC_WRITE select the access,
		/// CREATE_NEW and OPEN_EXISTING the creation disposition, and INVALID_HANDLE_VALUE is the
		/// value CeCreateFile and CeFindFirstFile return when they fail.
		/// </summary>
		public const short FILE_ATTRIBUTE_NORMAL = 0x80;
		public const short INVALID_HANDLE_VALUE = -1;
		public const int GENERIC_READ = unchecked((int) 0x80000000);
		public const int GENERIC_WRITE = 0x40000000;
		public const uint CREATE_NEW = 1;
		public const short CREATE_ALWAYS = 2;
		public const uint OPEN_EXISTING = 3;
		public const short ERROR_FILE_EXISTS = 80;
		public const short ERROR_INVALID_PARAMETER = 87;
		public const short ERROR_DISK_FULL = 112;
		/// <summary>
		/// Largest number of bytes moved by one CeReadFile or CeWriteFile call in the copy loops,
		/// and the size of the read buffer in RAPICopyCEFileToPC.
		/// </summary>
		const int BUFFER_SIZE = 56384; 
		#endregion Constants

		#region Type Definitions

		/// <summary>
		/// Passed to CeRapiInitEx; cbSize is set to the struct's own size before the call, and on
		/// return heRapiInit holds the event handle that RapiInitialise waits on.
		/// </summary>
		public struct RAPIINIT
		{
			public int cbSize;
			public int heRapiInit;
			public int hrRapiInit;
		}

		/// <summary>
		/// Result buffer for CeFindFirstFile, laid out in native order: each file time is split
		/// into two ints for its low and high halves, and the name is a fixed array of 260 UTF-16
		/// characters marshalled inline.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
		public struct CE_FIND_DATA
		{
			public uint dwFileAttributes;
			public int ftCreationTime;
			public int ftCreationTime2;
			public int ftLastAccessTime;
			public int ftLastAccessTime2;
			public int ftLastWriteTime;
			public int ftLastWriteTime2;
			public int nFileSizeHigh;
			public int nFileSizeLow;
			public int dwOID;
			[MarshalAs(UnmanagedType.ByValArray, SizeConst = 260)]
			public char[] cFileName;
		}

		/// <summary>
		/// Filled by CeGlobalMemoryStatus; of its fields only dwAvailPhys is read, by
		/// StorageCardRemainingMemory.
		/// </summary>
		public struct MEMORYSTATUS
		{
			internal uint dwLength;
			public int dwMemoryLoad;
			public int dwTotalPhys;
			public int dwAvailPhys;
			public int dwTotalPageFile;
			public int dwAvailPageFile;
			public int dwTotalVirtual;
			public int dwAvailVirtual;
		}

		/// <summary>
		/// Filled by CeGetStoreInformation; DeviceRemainingMemory reads only dwFreeSize.
		/// </summary>
		public struct STORE_INFORMATION
		{
			public int dwStoreSize;
			public int dwFreeSize;
		}

		#endregion Type Definitions


		/// <summary>
		/// Device handles are kept as int throughout, so they compare directly with
		/// INVALID_HANDLE_VALUE, which widens from -1 as a short to -1 as an int.
		/// </summary>
		[DllImport("rapi.dll", EntryPoint = "CeCloseHandle")]
		static extern bool CeCloseHandle(int hObject);

		[DllImport("rapi.dll", EntryPoint = "CeCreateFile", CharSet = CharSet.Unicode)]
		static extern int CeCreateFile(string lpFileName, int dwDesiredAccess, uint dwShareMode, uint lpSecurityAttributes, uint dwCreationDisposition, uint dwFlagsAndAttributes, uint hTemplateFile);

		[DllImport("rapi.dll", EntryPoint = "CeReadFile", CharSet = CharSet.Unicode)]
		static extern bool CeReadFile(int hFile, ref byte lpBuffer, int nNumberOfBytesToRead, ref int lpNumberOfBytesRead, int lpOverlapped);

		[DllImport("rapi.dll", EntryPoint = "CeWriteFile", CharSet = CharSet.Unicode)]
		static extern uint CeWriteFile(int hFile, ref byte lpBuffer, int nNumberOfBytesToWrite, ref int nNumberOfBytesWritten, int lpOverlapped);

		[DllImport("rapi.dll", EntryPoint = "CeGetFileSize")]
		static extern int CeGetFileSize(int hFile, int lpFileSize);

		[DllImport("rapi.dll", EntryPoint = "CeRapiInitEx")]
		static extern int CeRapiInitEx(ref RAPIINIT lpRapiInit);

		[DllImport("rapi.dll", EntryPoint = "CeRapiUninit")]
		static extern int CeRapiUninit();

		[DllImport("kernel32", EntryPoint = "WaitForSingleObject")]
		static extern int WaitForSingleObject(int hHandle, int dwMilliseconds);

		[DllImport("rapi.dll", EntryPoint = "CeDeleteFile", CharSet = CharSet.Unicode)]
		static extern bool CeDeleteFile(string pFileName);

		[DllImport("rapi.dll", EntryPoint = "CeCreateDirectory", CharSet = CharSet.Unicode)]
		static extern int CeCreateDirectory(string lpPathName, int lpSecurityAttributes);

		[DllImport("rapi.dll", EntryPoint = "CeRemoveDirectory", CharSet = CharSet.Unicode)]
		static extern int CeRemoveDirectory(string lpPathName);

		[DllImport("rapi.dll", EntryPoint = "CeFindFirstFile", CharSet = CharSet.Unicode)]
		static extern int CeFindFirstFile(string lpPathName, ref CE_FIND_DATA lpCeFindData);

		[DllImport("rapi.dll", EntryPoint = "CeGlobalMemoryStatus", CharSet = CharSet.Unicode, SetLastError = true)]
		static extern void CeGlobalMemoryStatus(out MEMORYSTATUS msce);

		[DllImport("rapi.dll", EntryPoint = "CeGetStoreInformation", CharSet = CharSet.Unicode, SetLastError = true)]
		internal static extern int CeGetStoreInformation(out STORE_INFORMATION lpsi);


		/// <summary>
		/// True only between a successful RapiInitialise and the next RapiUninitialise; it keeps
		/// CeRapiUninit from running when no connection is open.
		/// </summary>
		bool fRapiOk;

		/// <summary>
		/// Copies a device file to a desktop file and returns true only when reading ran to the end
		/// without a failed read. Example: a 120000-byte file is read as 56384, 56384 and 7232
		/// bytes, then a read of 0 bytes ends the loop with true.
		/// </summary>
		bool RAPICopyCEFileToPC(string CESourceFile, string PCDestFile)
		{
			int hCEFile;
			int CE_BUFFER_SIZE = BUFFER_SIZE;
			int CE_BytesRead = 0;
			byte[] CE_Buffer = new byte[BUFFER_SIZE];
			bool CopyFile;
			bool functionReturnValue = true;
			hCEFile = RapiOpenFile(CESourceFile, 1, false, FILE_ATTRIBUTE_NORMAL);
			if (hCEFile != INVALID_HANDLE_VALUE)
			{
				// The destination is deleted first so that FileMode.OpenOrCreate starts from an
				// empty file; otherwise bytes past the new length from an older, longer file would
				// remain.
				if (File.Exists(PCDestFile))
				{
					File.Delete(PCDestFile);
				}

				CeGetFileSize(hCEFile, 0);

				FileStream fs2 = new FileStream(PCDestFile, FileMode.OpenOrCreate, FileAccess.Write);
				BinaryWriter w = new BinaryWriter(fs2);

				while (true)
				{
					// Passing CE_Buffer[0] by ref hands the native call the start of the managed
					// array to fill.
					CopyFile = CeReadFile(hCEFile, ref CE_Buffer[0], CE_BUFFER_SIZE, ref CE_BytesRead, 0);
					// A successful read of zero bytes marks end of file, and a failed read also
					// stops the loop; the read result becomes the return value, so that flag is
					// the only thing telling the two cases apart.
					if (!CopyFile || CE_BytesRead == 0)
					{
						functionReturnValue = CopyFile;
						CopyFile = CeCloseHandle(hCEFile);

						// Write the file
						w.Close();
						fs2.Close();
						break;
					}
					// Only the CE_BytesRead bytes filled by this read are written, so the last,
					// shorter chunk carries no stale bytes from the chunk before it.
					w.Write(CE_Buffer, 0, CE_BytesRead);
					w.Flush();
				}
			}
			else
			{
				functionReturnValue = false;
				CeCloseHandle(hCEFile);
			}
			return functionReturnValue;
		}

		/// <summary>
		/// Copies a desktop file to the device by reading it fully into memory and writing it out
		/// in chunks. It returns false if the device file cannot be created or any write reports no
		/// bytes. An empty source creates an empty device file and returns true, because the loop
		/// never runs.
		/// </summary>
		bool RAPICopyPCFileToCE(string PCSourceFile, string CEDestFile)
		{
			int hCEFile;
			long fileIndex;
			int writeIndex;
			int bufferWritten = 0;
			int bufferIndex = 0;
			bool functionReturnValue = false;
			// convert the file into bytes
			CeDeleteFile(CEDestFile);
			FileStream fs = new FileStream(PCSourceFile, FileMode.Open, FileAccess.Read, FileShare.Read);
			BinaryReader r = new BinaryReader(fs);
			// The whole source is held in memory, and its length is cast to int for ReadBytes.
			byte[] buffer = r.ReadBytes((int) fs.Length);
			r.Close();
			fs.Close();

			// Create the file on the device
			hCEFile = RapiOpenFile(CEDestFile, 2, true, FILE_ATTRIBUTE_NORMAL);
			// RapiOpenFile with fCreateNew uses CREATE_NEW, which fails on an existing file; that
			// is why CeDeleteFile removes the device file before the source is read.
			if (hCEFile != INVALID_HANDLE_VALUE)
			{
				functionReturnValue = true;

				// Write the buffer out in 56k blocks
				fileIndex = 0;
				while (bufferIndex < buffer.Length)
				{
					// Bytes still to send. Example: for 120000 bytes the writes are 56384 at
					// offset 0, 56384 at 56384, then the remaining 7232 at 112768, after which
					// bufferIndex equals the length and the loop ends.
					writeIndex = buffer.Length - bufferIndex;
					// if bytes left to write is bigger then write buffer
					if (writeIndex > BUFFER_SIZE)
					{
						// write a a buffer
						if (CeWriteFile(hCEFile, ref buffer[fileIndex], BUFFER_SIZE, ref bufferWritten, 0) == 0)
						{
							bufferWritten = 0;
						}
						fileIndex += bufferWritten;
					}
					else if (writeIndex > 0)
					{
						// the write index is smaller then the write buffer size thus must be final block
						if (CeWriteFile(hCEFile, ref buffer[fileIndex], writeIndex, ref bufferWritten, 0) == 0)
						{
							bufferWritten = 0;
						}
						fileIndex += bufferWritten;
					}
					// A failed call, forced to 0 above, or a zero-byte write ends the copy as a
					// failure; this also keeps the loop from retrying the same offset forever.
					if (bufferWritten <= 0)
					{
						functionReturnValue = false;
						break;
					}
					// Progress and fileIndex both advance by the bytes the device reports as
					// written.
					bufferIndex += bufferWritten;
				}
				// Reached both when the loop finishes and when it breaks on a failed write, so the
				// device handle is closed in both cases.
				CeCloseHandle(hCEFile);
			}
			else
			{
				functionReturnValue = false;
			}
			return functionReturnValue;
		}


		/// <summary>
		/// Opens the RAPI connection and returns 0 on success. CeRapiInitEx must return 0, and then
		/// its event must be signalled within 2000 ms. WaitForSingleObject returns 0 only when the
		/// event is signalled, so a timeout leaves a nonzero result. On any nonzero result the
		/// half-made connection is torn down with CeRapiUninit and fRapiOk is false.
		/// </summary>
		int RapiInitialise()
		{
			RAPIINIT RapiInit1 = new RAPIINIT();
			RapiInit1.cbSize = Marshal.SizeOf(typeof(RAPIINIT));
			int functionReturnValue = CeRapiInitEx(ref RapiInit1);
			if (functionReturnValue == 0)
			{
				functionReturnValue = WaitForSingleObject(RapiInit1.heRapiInit, 2000);
			}
			if (functionReturnValue == 0)
			{
				fRapiOk = true;
			}
			else
			{
				fRapiOk = false;
				CeRapiUninit();
			}
			return functionReturnValue;
		}

		/// <summary>
		/// Closes the connection only when fRapiOk is set, clearing the flag first. A second call,
		/// or a call after a failed open, therefore does nothing and returns 0; otherwise it
		/// returns the result of CeRapiUninit, where 0 means success.
		/// </summary>
		int RapiUninitialise()
		{
			int functionReturnValue = 0;
			if (fRapiOk)
			{
				fRapiOk = false;
				functionReturnValue = CeRapiUninit();
			}
			return functionReturnValue;
		}

		/// <summary>
		/// Opens or creates a device file and returns the raw handle, or INVALID_HANDLE_VALUE on
		/// failure. intMode 2 asks for write access; 1 or any other value asks for read access.
		/// fCreateNew picks CREATE_NEW, which fails if the file exists, over OPEN_EXISTING, which
		/// fails if it does not. Share mode 0 lets no other opener share the file while the handle
		/// is open.
		/// </summary>
		int RapiOpenFile(string strFileName, short intMode, bool fCreateNew, int lngFlags)
		{
			int dwAccess;
			uint dwCreationDisposition;
			switch (intMode)
			{
				case 1:
					dwAccess = GENERIC_READ;
					break;
				case 2:
					dwAccess = GENERIC_WRITE;
					break;
				default:
					dwAccess = GENERIC_READ;
					break;
			}
			if (fCreateNew)
			{
				dwCreationDisposition = CREATE_NEW;
			}
			else
			{
				dwCreationDisposition = OPEN_EXISTING;
			}
			return CeCreateFile(strFileName, dwAccess, 0, 0, dwCreationDisposition, (uint) FILE_ATTRIBUTE_NORMAL, 0);
		}

		/// <summary>
		/// The copy runs inside try/finally so the connection is closed even when the copy throws;
		/// an exception thrown from the finally block replaces any exception already on its way
		/// out.
		/// </summary>
		public void CopyCEFileToPC(string strCEFileName, string strPCFileName)
		{
			if (RapiInitialise() == 0)
			{
				try
				{
					if (! RAPICopyCEFileToPC(strCEFileName, strPCFileName))
					{
						throw new Exception("File " + strCEFileName + " could not be copied to the Pocket PC");
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
				finally
				{
					if (RapiUninitialise() != 0)
					{
						throw new Exception("File " + strCEFileName + " was copied successfully to Pocket PC, but unable to Close the Connection to the Pocket PC.");
					}
				}
			}
			else
			{
				throw new Exception("File " + strCEFileName + " could not be copied to the Pocket PC; currently unable to Open a Connection to the Pocket PC.");
			}
		}

		/// <summary>
		/// RapiUninitialise is reached only after a successful copy; a failed copy throws straight
		/// away from inside the connected block.
		/// </summary>
		public void CopyPCFileToCE(string strPCFileName, string strCEFileName)
		{
			if (RapiInitialise() == 0)
			{
				if (! RAPICopyPCFileToCE(strPCFileName, strCEFileName))
				{
					throw new Exception("File " + strPCFileName + " could not be copied from the Pocket PC");
				}
				if (RapiUninitialise() != 0)
				{
					throw new Exception("File " + strPCFileName + " was copied successfully from the Pocket PC, but unable to Close the Connection to the Pocket PC.");
				}
			}
			else
			{
				throw new Exception("File " + strPCFileName + " could not be copied from the Pocket PC; currently unable to Open a Connection to the Pocket PC.");
			}
		}

		/// <summary>
		/// Tests for a device by opening a connection and closing it at once. A failed open returns
		/// false rather than throwing, since RapiInitialise has already undone it; a failed close
		/// after a good open throws.
		/// </summary>
		public bool IsCEDeviceConnected()
		{
			if (RapiInitialise() == 0)
			{
				if (RapiUninitialise() != 0)
				{
					throw new Exception("Successfully checked for a connected Device, but unable to Close the Connection to the Device.");
				}
				return true;
			}
			return false;
		}

		/// <summary>
		/// CeCreateDirectory returns 0 on failure, which becomes an exception; the finally block
		/// closes the connection either way.
		/// </summary>
		public void CreateDirectory(string Directory)
		{
			if (RapiInitialise() == 0)
			{
				try
				{
					if (CeCreateDirectory(Directory, 0) == 0)
					{
						throw new Exception("Directory " + Directory + " could not be created on the Pocket PC");
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
				finally
				{
					if (RapiUninitialise() != 0)
					{
						throw new Exception("Directory " + Directory + " was created successfully on Pocket PC, but unable to Close the Connection to the Pocket PC.");
					}
				}
			}
			else
			{
				throw new Exception("Directory " + Directory + " could not be created on the Pocket PC; currently unable to Open a Connection to the Pocket PC.");
			}
		}
		/// <summary>
		/// CeFindFirstFile returns -1 when nothing matches the name, so any other value counts as
		/// found; the finally block still runs, closing the connection before the result leaves the
		/// method.
		/// </summary>
		public bool FileExists(string name)
		{
			if (RapiInitialise() == 0)
			{
				try
				{
					CE_FIND_DATA fileData = new CE_FIND_DATA();
					return CeFindFirstFile(name, ref fileData) == -1 ? false:true;
				}
				catch (Exception ex)
				{
					throw ex;
				}
				finally
				{
					if (RapiUninitialise() != 0)
					{
						throw new Exception("Checked for existence of file " + name + " on Pocket PC, but unable to Close the Connection to the Pocket PC.");
					}
				}
			}
			else
			{
				throw new Exception("Could not check for existence of file " + name + " on the Pocket PC; currently unable to Open a Connection to the Pocket PC.");
			}
		}


		/// <summary>
		/// Returns the dwAvailPhys figure that CeGlobalMemoryStatus writes into the struct, as the
		/// int the struct declares.
		/// </summary>
		public int StorageCardRemainingMemory()
		{
			if (RapiInitialise() == 0)
			{
				try
				{
					MEMORYSTATUS memstatus = new MEMORYSTATUS();
					CeGlobalMemoryStatus(out memstatus);
					return memstatus.dwAvailPhys;
				}
				catch (Exception ex)
				{
					throw ex;
				}
				finally
				{
					if (RapiUninitialise() != 0)
					{
						throw new Exception("Checked for existence of file on Pocket PC, but unable to Close the Connection to the Pocket PC.");
					}
				}
			}
			else
			{
				throw new Exception("Could not check for existence of fil on the Pocket PC; currently unable to Open a Connection to the Pocket PC.");
			}
		}

		/// <summary>
		/// Returns dwFreeSize as filled in by CeGetStoreInformation, with the connection closed in
		/// finally before the value is handed back.
		/// </summary>
		public int DeviceRemainingMemory()
		{
			if (RapiInitialise() == 0)
			{
				try
				{
					STORE_INFORMATION storeinformation = new STORE_INFORMATION();
					CeGetStoreInformation(out storeinformation);
					return storeinformation.dwFreeSize;
				}
				catch (Exception ex)
				{
					throw ex;
				}
				finally
				{
					if (RapiUninitialise() != 0)
					{
						throw new Exception("Checked for remaining Device Memory, but unable to Close the Connection to the Device.");
					}
				}
			}
			else
			{
				throw new Exception("Could not check for remaining Device Memory; currently unable to Open a Connection to the Device.");
			}
		}
	}
}
