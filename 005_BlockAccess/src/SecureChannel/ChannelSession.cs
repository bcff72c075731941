using ByteUtilities;
using LicenseGuard;
using StatusReporting;
using System;
using System.Security.Cryptography;

namespace SecureChannel
{
    class ChannelSession
    {
        private ItemSearch.ItemSearcher engine;

        public ChannelSession()
        {
            engine = new ItemSearch.ItemSearcher();
        }

        public long CollectMatches(UInt32 primary, UInt32 secondary, byte[] expected, out long[] matches, ref long count)
        {
            long[] found = null;
            matches = new long[8];

            long total = engine.SearchItems(primary, secondary, out found);

            count = 0;
            for (int i = 0; i < total; i++)
                {
                byte[] token = new byte[32];

                long result = VerifyToken(found[i], token);

                if (result == 0 && ByteHelper.CompareBytes(expected, token) == 0)
                {
                    if (0 == RefreshBounds(found[i]))
                    {
                        matches[count++] = found[i];
                    }
                }
                else
                {
                    engine.RemoveItem(found[i]);
                }

                }

            if (count > 0)
                {
                Array.Resize(ref matches, (int)count);
                }

            if (count == 0)
                {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceNotFound);
                return 1;
                }

            StatusLog.RecordStatus(ErrorCode.ErrorCode.Success);

            return 0;
            }

        internal long Handshake(long handle)
        {
            byte[] challenge = new byte[KeyGuard.ShortBlockSize];

            byte[] response = new byte[KeyGuard.KeyLength];

            using (var random = RandomNumberGenerator.Create())
            {
                random.GetBytes(challenge);
            }

            byte[] token = new byte[KeyGuard.TokenSize];

            long result = SealWithDefaultKey(handle, Commands.CipherMode.Authenticate, 0, 0, challenge, response);

            if (result != 0)
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.HandshakeFailed);
                return 1;
            }

            Array.Copy(response, 8, token, 0, token.Length);

            result = engine.SetData(handle, token);

            if (result != 0)
            {
                return 2;
            }

            StatusLog.RecordStatus(ErrorCode.ErrorCode.Success);

            return 0;
        }

        internal long VerifyToken(long handle, byte[] token)
        {
            if (0 != Handshake(handle))
            {
                return 1;
            }

            long result = SealPayload(handle, Commands.CipherMode.ReadToken, 0, 0, null, token);

            return result;
        }

        private long RefreshBounds(long handle)
        {
            long result = 0;

            byte[] info = new byte[16];

            result = SealPayload(handle, Commands.CipherMode.ReadBounds, 0, 0, null, info);

            if (result != 0)
            {
                return 2;
            }

            int offset = 10;

            short first = BitConverter.ToInt16(info, offset);

            offset += 2;

            int second = info[offset]; offset++;
            int fourth = info[offset]; offset++;
            int third = info[offset];

            if (0 != engine.SetBounds(handle, first, second, third, fourth))
            {
                return 3;
            }

            StatusLog.RecordStatus(ErrorCode.ErrorCode.Success);

            return 0;
        }

        internal long ReadEntry(long handle, SessionModes.AccessMode mode)
        {
            return engine.SetMode(handle, mode);
        }

        internal long WriteEntry(long handle, SessionModes.AccessMode mode)
        {
            return engine.CheckLimit(handle, mode);
        }

        public long SealPayload(long handle, Commands.CipherMode mode, byte first, byte second, byte[] input, byte[] output)
        {
            byte[] key = engine.GetData(handle);

            if (key == null)
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.NoDeviceData);

                return 1;
            }

            byte salt = (byte)(DateTime.Now.Hour + DateTime.Now.Minute + DateTime.Now.Second);

            return SendCommand(handle, mode, salt, first, second, input, output, key);
        }

        public long SealWithDefaultKey(long handle, Commands.CipherMode mode, byte first, byte second, byte[] input, byte[] output)
        {
            byte[] key = {
                 0x00,0x00,0x00,0x00,0x00,
                 0x00,0x00,0x00
            };

            byte salt = (byte)(DateTime.Now.Hour + DateTime.Now.Minute + DateTime.Now.Second);

            salt = (byte)(0xc9 + salt % 50);

            return SendCommand(handle, mode, salt, first, second, input, output, key);
        }

        private long SendCommand(long handle, Commands.CipherMode mode, byte salt, byte first, byte second, byte[] input, byte[] output, byte[] key)
        {
            short outputLength = 0;

            if (output != null)
            {
                outputLength = (short)output.Length;
            }

            SecureEnvelopes.SecureEnvelope envelope = new SecureEnvelopes.SecureEnvelope();

            if (0 != envelope.Initialize(salt, (byte)mode, first, second, input, outputLength))
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.EnvelopeInitFailed);

                return 1;
            }

            byte[] encoded = envelope.Encode(key);

            if (encoded == null)
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.EncodeFailed);

                return 7;
            }

            byte[] reply = new byte[KeyGuard.ExtendedFlags + 17];

            if (0 != engine.UpdateItem(handle, encoded, reply, 0))
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.TransferFailed);

                return 2;
            }

            HidTransfer.SecureHidDevice device = new HidTransfer.SecureHidDevice();

            if (0 != device.LoadImage(reply, key))
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.ResponseLoadFailed);

                return 3;
            }

            if (device.IsActive())
            {
                short status = device.ComputeStatus();

                long fault = status & 0xFFFF;

                RecordDeviceFault(fault);

                return 4;
            }

            if (0 != envelope.Verify(device))
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.VerifyFailed);

                return 5;
            }

            if (null != output)
            {
                if (0 != device.SubmitPayload(output))
                {
                    StatusLog.RecordStatus(ErrorCode.ErrorCode.PayloadFailed);

                    return 6;
                }
            }

            StatusLog.RecordStatus(ErrorCode.ErrorCode.Success);

            return 0;
        }

        public long CheckMaxIndex(long handle, long index)
        {
            int first = 0;
            int second = 0;
            int third = 0;
            int maximum = 0;

            if (0 != engine.GetBounds(handle, ref first, ref second, ref third, ref maximum))
            {
                return 1;
            }

            if (index > maximum || index < 0)
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.OutOfRange);

                return 2;
            }

            StatusLog.RecordStatus(ErrorCode.ErrorCode.Success);

            return 0;

        }

        public long CheckFirstIndex(long handle, long index)
        {
            int first = 0;
            int second = 0;
            int third = 0;
            int maximum = 0;

            if (0 != engine.GetBounds(handle, ref first, ref second, ref third, ref maximum))
            {
                return 1;
            }

            if (index > first || index < 0)
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.OutOfRange);

                return 2;
            }

            StatusLog.RecordStatus(ErrorCode.ErrorCode.Success);

            return 0;
        }

        public long CheckSecondIndex(long handle, long index)
        {
            int first = 0;
            int second = 0;
            int third = 0;
            int maximum = 0;

            if (0 != engine.GetBounds(handle, ref first, ref second, ref third, ref maximum))
            {
                return 1;
            }

            if (index > second || index < 0)
            {
                StatusLog.RecordStatus(ErrorCode.ErrorCode.OutOfRange);

                return 2;
            }

            StatusLog.RecordStatus(ErrorCode.ErrorCode.Success);

            return 0;
        }

        private void RecordDeviceFault(long fault)
        {
            try
            {
                switch ((FaultCodes.FaultCode)((int)fault))
                {
                    case FaultCodes.FaultCode.Sw6581:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6581);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6582:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6582);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6583:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6583);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6684:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6684);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6686:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6686);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6700:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6700);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6701:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6701);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6702:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6702);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6982:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6982);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6A86:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6A86);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6C00:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6C00);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6C01:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6C01);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6C02:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6C02);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6C0B:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6C0B);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6D00:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6D00);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6E00:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6E00);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6E10:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6E10);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6E20:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6E20);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6E30:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6E30);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6E40:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6E40);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6E50:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6E50);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6E60:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6E60);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6E70:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6E70);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw6F11:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault6F11);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw7081:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault7081);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw7801:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault7801);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw7802:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault7802);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw8010:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault8010);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw8020:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault8020);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw8030:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFault8030);
                        }
                        break;

                    case FaultCodes.FaultCode.Sw9000:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.Success);
                        }
                        break;

                    default:
                        {
                            StatusLog.RecordStatus(ErrorCode.ErrorCode.DeviceFaultUnknown);
                        }
                        break;
                }
            }
            catch (Exception)
            {
            }
        }
    }
}
