using System;
using CardInterface;
using LicenseManagement;

namespace Galvolin.Net.App
{
	// The calls FreePIPE makes (xSoftLocker.vb), each onto its CardGateway or LicenseManager method.
	// Results are long, 0 = OK; nothing is thrown to the caller: an exception answers Failed.
	public static class GalvolinApp
	{
		public const long Failed = -1L;

		public static long GalvolinFind(string appId, out long[] handles, ref long count)
		{
			handles = null;
			try
			{
				return CardGateway.ReadCardIds(appId, out handles, ref count);
			}
			catch (Exception)
			{
				if (handles == null)
				{
					handles = new long[1];
				}
				return Failed;
			}
		}

		public static long GalvolinGetUid(long handle, ref string uid)
		{
			try
			{
				return CardGateway.ReadText(handle, ref uid);
			}
			catch (Exception)
			{
				return Failed;
			}
		}

		public static long GalvolinOpen(long handle, long user1, long user2, long user3, long user4, ref long request)
		{
			try
			{
				return CardGateway.WriteCardInfo(handle, user1, user2, user3, user4, ref request);
			}
			catch (Exception)
			{
				return Failed;
			}
		}

		public static long GalvolinVerify(long handle, long response)
		{
			try
			{
				return CardGateway.ActivateCard(handle, response);
			}
			catch (Exception)
			{
				return Failed;
			}
		}

		public static long GalvolinReadFileStorage(long handle, long offset, byte[] buffer)
		{
			try
			{
				return CardGateway.ReadBuffer(handle, offset, buffer);
			}
			catch (Exception)
			{
				return Failed;
			}
		}

		// total is left as given: the dongle reports no count of dongles. cryptData is not used.
		public static long GalvolinGetStatus(long handle, ref long total, ref long openCount, ref long state, ref DateTime expire, char[] cryptingData, byte[] cryptData)
		{
			try
			{
				string text = string.Empty;
				long result = LicenseManager.ReadLicenseInfo(handle, ref openCount, ref state, ref expire, ref text);
				if (result == 0L)
				{
					text.CopyTo(0, cryptingData, 0, Math.Min(text.Length, cryptingData.Length));
				}
				return result;
			}
			catch (Exception)
			{
				return Failed;
			}
		}

		public static long GalvolinClose(long handle)
		{
			try
			{
				return CardGateway.HaltCard(handle);
			}
			catch (Exception)
			{
				return Failed;
			}
		}
	}
}
