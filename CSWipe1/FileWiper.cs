using System;
using System.IO;

namespace CSWipe1
{
	public class FileWiper
	{
		public FileWiper()
		{
		}
		/// <summary>
		/// Overwrites an existing file four times in place, empties it and deletes it; returns true
		/// only if the file is gone afterwards, and false if it was missing at the start.
		/// </summary>
		public static bool Wipe(string fileName)
		{
			if(File.Exists(fileName))
			{
				if(File.Exists(fileName))
				{
					// Clears read-only and other attributes so the write-mode open and the delete
					// can go ahead.
					File.SetAttributes(fileName,FileAttributes.Normal);
					Random oRandom=new Random((int)DateTime.Now.Ticks);
					System.IO.FileStream oFilestream=System.IO.File.Open(fileName,System.IO.FileMode.Open,System.IO.FileAccess.Write);
					try
					{
						long nSize=oFilestream.Length;
						long i=0;
					
						// Each 100-byte block gets four passes in this order: random, all zeros,
						// random, all 0xFF.
						byte[][] data=new byte[4][];
						data[0]=new byte[100];
						data[1]=new byte[100];
						data[2]=new byte[100];
						data[3]=new byte[100];

						oRandom.NextBytes(data[0]);			
						oRandom.NextBytes(data[2]);

						for (int n=0;n<100;n++)
						{
							data[1][n]=0x00;		
							data[3][n]=0xFF;
						}

						// Stops before the last block so the tail keeps 1 to 100 bytes; for 250
						// bytes, blocks at 0 and 100 are full and the tail at 200 gets 50.
						for(;i<nSize-100;i+=100)
						{
							for(int j=0;j<data.Length;j++)
							{
								oFilestream.Seek(i,System.IO.SeekOrigin.Begin);
								oFilestream.Write(data[j],0,100);
								// Flush(true) pushes each pass to disk before the next pass
								// overwrites it.
								oFilestream.Flush(true);
							}
						}

						for(int j=0;j<data.Length;j++)
						{
							oFilestream.Seek(i,System.IO.SeekOrigin.Begin);
							// For an empty file this writes zero bytes.
							oFilestream.Write(data[j],0,(int)(nSize-i));
							oFilestream.Flush(true);
						}
					}
					finally
					{
						oFilestream.Close();
					}

					// Truncate sets the length to zero before the file is deleted.
					oFilestream=System.IO.File.Open(fileName,FileMode.Truncate,System.IO.FileAccess.Write);	
					oFilestream.Flush();
					oFilestream.Close();
					System.IO.File.Delete(fileName);
					if(File.Exists(fileName))
						return false;
					
					return true;
				}
				return false;
			}
			return false;
		}
	}
}
