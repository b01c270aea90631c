/*
 * Runs a background thread that calls the socket's Readable(3000) in a loop. Each time that
 * returns true, it sets the shared event and sleeps 500 ms before checking again. Finish aborts
 * and joins the thread, and the loop also ends if the socket or event field is null.
 */
using System;
using System.Net;
using System.Threading;
using System.Net.Sockets;

namespace DorbeNor
{
	internal class SelvatorReadWaitThread
	{
		public SelvatorReadWaitThread(IPEndPoint epServer, SelvatorSocket socket, ManualResetEvent evReadWrite)
		{
			m_epServer = epServer;
			m_Socket = socket;
			m_evReadWrite = evReadWrite;

			m_Thread = new Thread(new ThreadStart(Run));
			m_Thread.IsBackground = true;
			m_Thread.Start();
		}

		public void Finish()
		{
			// Abort raises ThreadAbortException inside Run, whose catch swallows it so the thread
			// exits without logging.
			m_Thread.Abort();
			m_Thread.Join();
		}

		private void Run()
		{
			try
			{
				while(m_Thread.IsAlive)
				{
					if(m_Socket == null)
						break;

					// Wait for data
					if (m_Socket.Readable(3000))
					{
						// Check if object is released
						if(m_evReadWrite == null)
							break;

						// Raise event
						m_evReadWrite.Set();

						if (m_Thread.IsAlive)
						{
							// Wait for pickup
							Thread.Sleep(500);
						}

					}
				}
			}
			catch(ThreadAbortException) 
			{
			}
			catch(System.Exception x)
			{
				System.Console.WriteLine("SelvatorReadWaitThread::Run()  Error '{0}'", x);
			}
		}

		private IPEndPoint m_epServer;
		private SelvatorSocket m_Socket;
		private ManualResetEvent m_evReadWrite;
		private Thread  m_Thread;
	}
}
