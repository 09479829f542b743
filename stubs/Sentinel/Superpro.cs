// Stand-in for the Sentinel SuperPro client API (RNBOspro* calls, status codes, monitor info) on a machine with no key attached and no key server in reach.
using System;
using System.Text;

namespace Sentinel
{
    /// <summary>
    /// The SuperPro calls the product makes. State lives in the caller's packet as the vendor's does:
    /// formatted, initialised, protocol and contact server. This machine has no key on its ports and
    /// no Sentinel Protection Server answers, so a unit is never bound to the packet: the search
    /// calls return "unit not found" (or "no server response" for a server enumeration) and every
    /// key call returns "unit not found".
    /// </summary>
    public class Superpro
    {
        public const int SP_SUCCESS = 0;
        public const int SP_INVALID_PACKET = 2;
        public const int SP_UNIT_NOT_FOUND = 3;
        public const int SP_PACKET_TOO_SMALL = 15;
        public const int SP_INVALID_PARAMETER = 16;
        public const int SP_INIT_NOT_CALLED = 57;
        public const int SP_NO_SERVER_RESPONSE = 69;
        public const int SP_BUFFER_TOO_SMALL = 73;
        public const int SP_PACKET_ALREADY_INITIALIZED = 75;
        public const int APIPACKET_SIZE = 4112;

        public static byte[] packet = new byte[APIPACKET_SIZE];

        // Packet layout: 0-3 "SPRO" once formatted, 4 initialised flag, 5 protocol flags, 8-71 contact server.
        private static readonly byte[] Magic = Encoding.ASCII.GetBytes("SPRO");
        private const int ContactOffset = 8, ContactLength = 64;

        protected Superpro() { }

        private static bool Formatted(byte[] p)
        {
            if (p == null || p.Length < APIPACKET_SIZE) return false;
            for (int i = 0; i < 4; i++) if (p[i] != Magic[i]) return false;
            return true;
        }

        private static int Ready(byte[] p)
        {
            if (!Formatted(p)) return SP_INVALID_PACKET;
            return p[4] == 1 ? SP_SUCCESS : SP_INIT_NOT_CALLED;
        }

        public static int RNBOsproFormatPacket(byte[] p, int size)
        {
            if (p == null) return SP_INVALID_PACKET;
            if (size < APIPACKET_SIZE || p.Length < APIPACKET_SIZE) return SP_PACKET_TOO_SMALL;
            Array.Clear(p, 0, APIPACKET_SIZE);
            Array.Copy(Magic, p, 4);
            return SP_SUCCESS;
        }

        public static int RNBOsproInitialize(byte[] p)
        {
            if (!Formatted(p)) return SP_INVALID_PACKET;
            p[4] = 1;
            return SP_SUCCESS;
        }

        /// <summary>Flags 1 TCP/IP, 2 IPX, 4 NetBEUI, 8 SAP; any combination of them.</summary>
        public static int RNBOsproSetProtocol(byte[] p, int protocol)
        {
            int rc = Ready(p);
            if (rc != SP_SUCCESS) return rc;
            if (protocol <= 0 || (protocol & ~0xF) != 0) return SP_INVALID_PARAMETER;
            p[5] = (byte)protocol;
            return SP_SUCCESS;
        }

        /// <summary>A mode keyword (RNBO_STANDALONE, RNBO_SPN_DRIVER, ...) or a server name, read as a C string.</summary>
        public static int RNBOsproSetContactServer(byte[] p, string server)
        {
            int rc = Ready(p);
            if (rc != SP_SUCCESS) return rc;
            string name = (server ?? "").Split('\0')[0];
            if (name.Length >= ContactLength) return SP_INVALID_PARAMETER;
            Array.Clear(p, ContactOffset, ContactLength);
            Encoding.ASCII.GetBytes(name, 0, name.Length, p, ContactOffset);
            return SP_SUCCESS;
        }

        public static int RNBOsproGetContactServer(byte[] p, byte[] buffer, int length)
        {
            int rc = Ready(p);
            if (rc != SP_SUCCESS) return rc;
            int n = Array.IndexOf(p, (byte)0, ContactOffset, ContactLength) - ContactOffset;
            if (buffer == null || length <= n || buffer.Length <= n) return SP_BUFFER_TOO_SMALL;
            Array.Copy(p, ContactOffset, buffer, 0, n);
            buffer[n] = 0;
            return SP_SUCCESS;
        }

        /// <summary>
        /// Local modes look at this machine's ports, server modes and server names ask the servers in
        /// reach: there is no key on the ports and no server, so no unit is found either way.
        /// </summary>
        public static int RNBOsproFindFirstUnit(byte[] p, int developerId)
        {
            int rc = Ready(p);
            return rc != SP_SUCCESS ? rc : SP_UNIT_NOT_FOUND;
        }

        public static int RNBOsproFindNextUnit(byte[] p) { return UnitCall(p); }

        // Calls on a unit: only valid once FindFirstUnit/FindNextUnit bound one to the packet, which never happens here.
        private static int UnitCall(byte[] p)
        {
            int rc = Ready(p);
            return rc != SP_SUCCESS ? rc : SP_UNIT_NOT_FOUND;
        }

        public static int RNBOsproRead(byte[] p, int address, ref int data) { return UnitCall(p); }
        public static int RNBOsproExtendedRead(byte[] p, int address, ref int data, ref byte accessCode) { return UnitCall(p); }
        public static int RNBOsproWrite(byte[] p, int writePassword, int address, int data, byte accessCode) { return UnitCall(p); }
        public static int RNBOsproOverwrite(byte[] p, int writePassword, int overwritePassword1, int overwritePassword2, int address, int data, byte accessCode) { return UnitCall(p); }
        public static int RNBOsproQuery(byte[] p, int address, byte[] queryData, byte[] response, ref int response32, int length)
        {
            if (queryData == null || response == null || length <= 0 || queryData.Length < length || response.Length < length) return SP_INVALID_PARAMETER;
            return UnitCall(p);
        }
        public static int RNBOsproReleaseLicense(byte[] p, int address, ref int numSubLicenses) { return UnitCall(p); }
        public static int RNBOsproSetHeartBeat(byte[] p, int heartBeatSeconds) { return UnitCall(p); }

        /// <summary>Monitor info of the key server that serves the unit: none here.</summary>
        public static int RNBOsproGetKeyInfo(byte[] p, int developerId, int keyIndex, byte[] monitorInfo)
        {
            if (monitorInfo == null || monitorInfo.Length < MonitorInfo.BufferSize) return SP_BUFFER_TOO_SMALL;
            return UnitCall(p);
        }

        /// <summary>Asks the key servers in reach for their names; none answers.</summary>
        public static int RNBOsproEnumServer(int enumFlag, int developerId, byte[] serverInfo, ref int numServerInfo)
        {
            if (serverInfo == null || numServerInfo <= 0) return SP_INVALID_PARAMETER;
            Array.Clear(serverInfo, 0, serverInfo.Length);
            numServerInfo = 0;
            return SP_NO_SERVER_RESPONSE;
        }

        /// <summary>Reads the key part of a monitor-info buffer: five 16-bit little-endian words at its end.</summary>
        public class MonitorInfo
        {
            public const int BufferSize = 204;
            private const int KeyOffset = BufferSize - 10;

            public struct KeyMonitorInfo
            {
                public ushort developerId;
                public short hardLimit;
                public short inUse;
                public short numTimeOut;
                public short highestUse;
            }

            public KeyMonitorInfo sproKeyMonitorInfo;

            public void GetMonitorInfo(byte[] buffer)
            {
                if (buffer == null || buffer.Length < BufferSize) throw new ArgumentException("monitor info buffer too small");
                sproKeyMonitorInfo.developerId = BitConverter.ToUInt16(buffer, KeyOffset);
                sproKeyMonitorInfo.hardLimit = BitConverter.ToInt16(buffer, KeyOffset + 2);
                sproKeyMonitorInfo.inUse = BitConverter.ToInt16(buffer, KeyOffset + 4);
                sproKeyMonitorInfo.numTimeOut = BitConverter.ToInt16(buffer, KeyOffset + 6);
                sproKeyMonitorInfo.highestUse = BitConverter.ToInt16(buffer, KeyOffset + 8);
            }
        }
    }
}
